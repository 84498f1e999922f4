Imports System.IO
Imports System.IO.Compression
Imports Xunit
Imports 旭麗更新服務員
''' <summary>
''' Tests ZipUtility and the form's decompression method. One test compresses 4096 seeded random
''' bytes and decompresses them over a longer existing file. The bytes can match only if the old
''' file was replaced whole rather than partly overwritten. Another test feeds plain text and
''' expects any exception. The last test expects 解壓縮檔案 to return a fixed message for an empty path
''' instead of throwing.
''' </summary>
Public Class ZipUtilityTests
    <Fact>
    Public Sub DecompressFileRestoresTheBytesOverAnExistingFile()
        Dim Data(4095) As Byte
        Call New Random(7).NextBytes(Data)
        Dim SourceFile As String = Path.GetTempFileName()
        Dim DestinationFile As String = Path.GetTempFileName()
        File.WriteAllText(DestinationFile, "an older, longer program file than the new one, to be replaced whole" & New String("x"c, 8000))
        Using Compressor As New GZipStream(File.Create(SourceFile), CompressionMode.Compress)
            Compressor.Write(Data, 0, Data.Length)
        End Using
        Call New ZipUtility().DecompressFile(SourceFile, DestinationFile)
        Assert.Equal(Data, File.ReadAllBytes(DestinationFile))
    End Sub
    <Fact>
    Public Sub DecompressFileThrowsOnDataThatIsNotGZip()
        Dim SourceFile As String = Path.GetTempFileName()
        File.WriteAllText(SourceFile, "not gzip data")
        Assert.ThrowsAny(Of Exception)(Sub() Call New ZipUtility().DecompressFile(SourceFile, Path.GetTempFileName()))
    End Sub
    <Fact>
    Public Sub 解壓縮檔案WithAnEmptyPathFails()
        Using Form As New Frm_Lab更新服務員
            Assert.Equal("路徑為空，解壓縮失敗。", Form.解壓縮檔案("", "PlateMaker.exe"))
        End Using
    End Sub
End Class
