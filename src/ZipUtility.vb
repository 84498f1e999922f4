Imports System.IO
Imports System.IO.Compression
''' <summary>
''' Decompresses a GZip file into a destination file. The source is read through a GZipStream and
''' copied out, and File.Create truncates any existing destination. Nested Using blocks close all
''' three streams even when decompression throws.
''' </summary>
Public Class ZipUtility
    Public Sub DecompressFile(ByVal SourceFile As String, ByVal DestinationFile As String)
        Using SourceStream As FileStream = File.OpenRead(SourceFile)
            Using Decompressor As New GZipStream(SourceStream, CompressionMode.Decompress)
                Using DestinationStream As FileStream = File.Create(DestinationFile)
                    Decompressor.CopyTo(DestinationStream)
                End Using
            End Using
        End Using
    End Sub
End Class
