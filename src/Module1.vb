''' <summary>
''' Wraps System.Diagnostics process lookups by name and id. PrevInstance is true when any other
''' process, with a different id, has the current process's name. ShowProcess returns the id of the
''' first process the system lists under a name, or 0 when none runs. A caller can pass that id to
''' CloseProcess, which kills the process and blocks until it has exited. MsgBoxA shows an OK-only
''' message box with a title.
''' </summary>
Public Module Module1
    Public Function PrevInstance() As Boolean
        Dim Current As Process = Process.GetCurrentProcess()
        For Each p As Process In Process.GetProcessesByName(Current.ProcessName)
            If p.Id <> Current.Id Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub MsgBoxA(ByVal Prompt As String, ByVal Title As String)
        MsgBox(Prompt, MsgBoxStyle.OkOnly, Title)
    End Sub
    Public Function ShowProcess(ByVal ProcessName As String) As Integer
        Dim Processes() As Process = Process.GetProcessesByName(ProcessName)
        If Processes.Length = 0 Then
            Return 0
        End If
        Return Processes(0).Id
    End Function
    Public Sub CloseProcess(ByVal ProcessId As Integer)
        Using p As Process = Process.GetProcessById(ProcessId)
            p.Kill()
            p.WaitForExit()
        End Using
    End Sub
End Module
