#!/bin/sh
# Stand-in for the vendor's update site: points software.example at this machine and serves stubs/update-site/ on 127.0.0.1 port 80.
grep -q ' software.example$' /etc/hosts || echo '127.0.0.1 software.example' >> /etc/hosts
cd "$(dirname "$0")/update-site" && exec python3 -m http.server 80 --bind 127.0.0.1
