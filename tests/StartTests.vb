Imports Xunit
''' <summary>
''' Starts the built program under mono with one comma-separated argument: a folder, an address and
''' a name. The test passes only if the program is still running after five seconds. It then kills
''' the program.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub GoodArgumentKeepsTheFormOpen()
        Dim ExePath As String = New Uri(GetType(旭麗更新服務員.Frm_Lab更新服務員).Assembly.CodeBase).LocalPath
        Using p As Process = Process.Start("mono", """" & ExePath & """ /tmp/,http://software.example/PlateMaker.txt,ACME")
            Dim Ended As Boolean = p.WaitForExit(5000)
            If Not Ended Then p.Kill()
            Assert.False(Ended, "the program ended at once")
        End Using
    End Sub
End Class
