Imports System.IO
Imports Xunit
Imports 旭麗更新服務員
''' <summary>
''' Runs a copy of /bin/sleep named PlateMaker for 60 seconds. ShowProcess must return its id, and
''' CloseProcess must end it. Afterwards ShowProcess must return 0 for that name.
''' </summary>
Public Class ProcessTests
    <Fact>
    Public Sub ShowProcessFindsAndCloseProcessEndsANativePlateMaker()
        Dim PlateMaker As String = Path.Combine(Path.GetTempPath(), "PlateMaker")
        File.Copy("/bin/sleep", PlateMaker, True)
        Using p As Process = Process.Start(PlateMaker, "60")
            Assert.Equal(p.Id, ShowProcess("PlateMaker"))
            CloseProcess(p.Id)
            Assert.True(p.HasExited)
        End Using
        Assert.Equal(0, ShowProcess("PlateMaker"))
    End Sub
End Class
