Imports System.IO
Imports System.Net
Imports System.Text
Public Class Frm_Lab更新服務員
    Dim DownloadUrl As String
    Dim destinationFileName As String
    Dim InstalledVersion As String = ""
    Dim LatestVersion As String = ""
    Dim NewFileDownloadPath As String = ""
    Dim DownLoadCompressFile As String
    Dim PublicPath As String = ""
    Dim ExeFilePathName As String
    Dim m_ZipUtility As ZipUtility
    Dim Enterkey As String = vbCrLf
    Dim TempPath As String
    Dim AllSpecialDirectory(7) As EverySpecialDirectory
    Dim CompanyNameA As String
    Dim ProgramName As String
    Dim AppExeName As String = "PlateMaker.exe"
    Dim AppProcessName As String = "PlateMaker"
    ''' <summary>
    ''' Runs once when the form loads. If another instance of the updater is running, it ends the
    ''' whole process with End. Otherwise it reads its settings from the command line and builds the
    ''' temp and executable paths that 下載更新 relies on later.
    ''' </summary>
    Private Sub Frm_Lab更新服務員_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PrevInstance() Then
            MsgBox("旭麗更新服務員已經在執行中。")
            End
        End If
        m_ZipUtility = New ZipUtility
        Label1.Text = "更新服務員將協助您更新旭麗管理系統。" & Enterkey & Enterkey & "僅保固內客戶可獲取免費更新。" & Enterkey & "保固外客戶請勿更新，以免資料庫版本不同造成問題。"
        Try

            ' The command line must be one comma-separated string of three fields: shared path,
            ' manifest URL and company name, for example "D:\Share\,<url>,X". A string with no
            ' comma at all is rejected before splitting.
            Dim CL As String = Microsoft.VisualBasic.Command()
            If InStr(CL, ",") = 0 Then
                MsgBox("參數錯誤。")
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
            Dim GetSetting() As String = Split(CL, ",")
            ' A string with a comma but fewer than three fields makes an index throw here. That
            ' exception is caught and reported as a parameter error.
            Try
                PublicPath = GetSetting(0).Trim
                DownloadUrl = GetSetting(1).Trim
                CompanyNameA = GetSetting(2).Trim
            Catch ex As Exception
                MsgBox("參數錯誤。")
                Me.Close()
                Exit Sub
            End Try
            ' The temp folder is forced to end in a backslash, so the later concatenations like
            ' TempPath & "PlateMaker.txt" form valid file paths.
            TempPath = My.Computer.FileSystem.SpecialDirectories.Temp
            If Strings.Right(TempPath, 1) <> "\" Then

                TempPath = TempPath & "\"
            End If
            If PublicPath.Trim = "" Or DownloadUrl.Trim = "" Or CompanyNameA.Trim = "" Then
                MsgBoxA("參數錯誤。" & Enterkey & "請由主程式啟動更新管理員以確保版本一致性。", "訊息")
                Me.Close()
            End If
            ' The downloaded version manifest is stored in the temp folder under this fixed name.
            ' 解析記錄檔 reads it and then deletes it.
            destinationFileName = TempPath & "PlateMaker.txt"

            ' Appending "\" and then collapsing "\\" keeps a root folder path valid. For example,
            ' "C:\" becomes "C:\\" and then "C:\", while "C:\App" becomes "C:\App\".
            ExeFilePathName = Replace(My.Application.Info.DirectoryPath & "\", "\\", "\") & AppExeName
        Catch ex As Exception

            MsgBoxA(ex.Message, "訊息")
            Me.Close()
            Me.Dispose()
        End Try
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        下載更新()
    End Sub
    ''' <summary>
    ''' The whole update runs on the UI thread, in this order: network check, blacklist check,
    ''' manifest download and parse, version comparison, package download, decompress, copy. The
    ''' repeated DoEvents calls let the list box repaint between the blocking steps. Any exception
    ''' raised along the way lands in the single Catch at the end.
    ''' </summary>
    Public Sub 下載更新()
        Dim msg As String = ""
        Dim s As String
        With ListBox1.Items

            Try
                .Clear()
                LatestVersion = ""
                InstalledVersion = ""
                Application.DoEvents()

                Dim MyWebClient As New WebClient()
                .Add("請稍候，正在從網站上檢查更新版本。")
                .Add("這個動作將會連上網際網路")
                .Add("您若有安裝防火牆，防火牆必須放行。")
                .Add("")
                .Add("開始檢查更新")
                My.Application.DoEvents()
                ' This check only asks whether a network connection is available. It does not test
                ' whether the download server can be reached.
                If 測試本機網路(msg) = False Then
                    .Add("")
                    .Add("目前無法連線網際網路，當可以連線時再試一次")
                    ListBox1.SelectedIndex = .Count - 1
                    Exit Sub
                End If
                ' A True result means the company name matched the downloaded blacklist. The user
                ' has already been shown a message, so the form just closes.
                If CheckBlackName(CompanyNameA) Then
                    Me.Close()
                    Me.Dispose()
                    Exit Sub
                End If
                My.Application.DoEvents()


                '下載更新檔主記錄檔
                MyWebClient.DownloadFile(DownloadUrl, destinationFileName)
                解析記錄檔()
                ' The parser closes the form when a manifest line is malformed. This check stops
                ' the update from continuing on a disposed form.
                If Me.IsDisposed Then Exit Sub

                ' The local package name is the URL's file name minus its last extension. For
                ' example, ".../App.exe.gz" gives "App.exe.gz" → "App.exe".
                DownLoadCompressFile = Path.GetFileNameWithoutExtension(NewFileDownloadPath)

                InstalledVersion = 取得應用程式版本號碼(ExeFilePathName)
                If InstalledVersion = "" Then
                    Beep()
                    .Add("更新失敗，請連繫原廠。")
                    Exit Sub
                End If

                ' Version objects compare part by part as numbers, so "2.1.10" is newer than
                ' "2.1.9". If the manifest left LatestVersion empty, the Version constructor
                ' throws and the outer Catch reports it.
                If New Version(LatestVersion) > New Version(InstalledVersion) Then
                    .Add("搜尋到有新版本。")

                    If MsgBox("有新版本是否下載? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                        Button2.Enabled = False
                        ' This comparison decides between an in-place update and a copy to the
                        ' shared folder. It only matches when PublicPath ends with exactly one
                        ' backslash.
                        If PublicPath.Trim = Replace(My.Application.Info.DirectoryPath.Trim & "\", "\\", "\") Then
                            .Add("預設下載存放路徑與主程式執行檔路徑相同")

                        End If

                        .Add("正在開始下載更新" & Enterkey & "下載的同時，您可以繼續您的工作。")
                        ' On its first tick, Timer1 hides the form, so the package download
                        ' continues with only the tray icon showing.
                        Timer1.Enabled = True
                        NotifyIcon1.Text = "Lab更新服務員/下載更新中..."

                        Application.DoEvents()

                        ' The arguments are: no user name or password, a visible progress dialog,
                        ' a 100 ms connection timeout, and overwrite enabled. If the user cancels
                        ' the dialog, it throws, and the outer Catch reports the update as not
                        ' completed.
                        My.Computer.Network.DownloadFile(NewFileDownloadPath, TempPath & DownLoadCompressFile, _
                                              "", "", True, 100, True, _
                                              Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)

                        .Add("下載完成，正在解壓縮檔案，請稍候。")
                        Me.Show()

                        Me.Cursor = Cursors.WaitCursor
                        Application.DoEvents()

                        ' The package is decompressed into the temp folder under the executable's
                        ' name. The call returns an empty string on success and an error text
                        ' otherwise.
                        s = 解壓縮檔案(TempPath & DownLoadCompressFile, TempPath & AppExeName)

                        If File.Exists(TempPath & DownLoadCompressFile) Then
                            File.Delete(TempPath & DownLoadCompressFile)
                        End If
                        Me.Cursor = Cursors.Default
                        If s = "" Then
                            .Add("解壓完成。")
                            NotifyIcon1.Text = "旭麗更新服務員"
                            Me.Show()

                        Else
                            Beep()
                            Beep()
                            .Add("更新檔解壓縮失敗" & Enterkey & s & Enterkey & "請重新下載或是連繫原廠。")
                            NotifyIcon1.Text = "旭麗更新服務員"
                            Me.Show()
                            Exit Sub
                        End If
                        ListBox1.SelectedIndex = .Count - 1
                        My.Application.DoEvents()


                        '複製與刪除檔案
                        '複製乾淨程式到系統路徑
                        If PublicPath.Trim = Replace(My.Application.Info.DirectoryPath.Trim & "\", "\\", "\") Then
                            ' ShowProcess returns a running instance's id, or 0 when there is
                            ' none. Each pass warns the user and then closes that process. The
                            ' loop repeats until no instance remains, so the copy does not meet a
                            ' locked executable.
                            Dim RunningProcessId As Integer
                            Do
                                RunningProcessId = ShowProcess(AppProcessName)
                                If RunningProcessId = 0 Then
                                    Exit Do
                                End If
                                MsgBoxA("更新管理員偵測到有一個旭麗管理系統正在執行中，請先儲存您的工作並結束旭麗管理系統" & Enterkey & "直接按下確定鍵，由系統直接關閉並更新到新版本。", "訊息")
                                CloseProcess(RunningProcessId)
                                Application.DoEvents()
                            Loop

                            .Add("正在複製檔案。")

                            My.Application.DoEvents()
                            s = FileCopy(TempPath & AppExeName, PublicPath & AppExeName)
                            If s <> "" Then
                                ListBox1.Items.Add("複製檔案失敗。")
                                ListBox1.Items.Add(s)
                                Exit Sub
                            Else
                                .Add("複製完成，請稍候。")

                            End If

                            .Add("正在刪除暫存檔...")
                            ListBox1.SelectedIndex = .Count - 1
                            My.Application.DoEvents()
                            If File.Exists(TempPath & AppExeName) Then
                                File.Delete(TempPath & AppExeName)
                            End If

                            .Add("更新完畢，重新啟動管理系統。")
                            My.Application.DoEvents()
                            ' This relaunches the updated executable minimized without waiting for
                            ' it. Close and Exit Sub then skip the shared-folder messages below.
                            Shell(Replace(My.Application.Info.DirectoryPath.Trim & "\", "\\", "\") & AppExeName, AppWinStyle.MinimizedFocus, False)

                            NotifyIcon1.Text = "旭麗更新服務員"

                            Me.Close()
                            Exit Sub
                        Else
                            '複製乾淨程式到公共路徑

                            s = FileCopy(TempPath & AppExeName, PublicPath & AppExeName)
                            If s <> "" Then
                                .Add("複製檔案失敗。")
                                .Add(s)
                                Exit Sub
                            Else
                                .Add("複製完成")


                            End If
                            .Add("正在刪除暫存檔...")
                            ListBox1.SelectedIndex = .Count - 1
                            My.Application.DoEvents()
                            If File.Exists(TempPath & AppExeName) Then
                                File.Delete(TempPath & AppExeName)
                            End If

                        End If

                        .Add("更新完畢。")
                        .Add("更新程式已經放置於公用資料夾，當您下次啟動管理系統時，將會更新到新版。")
                        ListBox1.SelectedIndex = .Count - 1
                        My.Application.DoEvents()

                        NotifyIcon1.Text = "旭麗更新服務員"
                        Me.Show()
                    Else
                        Label1.Text = "使用者放棄。"
                        ListBox1.Items.Add("使用這放棄。")
                        NotifyIcon1.Text = "旭麗更新服務員"
                        Button2.Enabled = True

                    End If
                Else
                    Beep()
                    .Add("沒有新版本，您目前的版本已經是最新的了。")


                End If


                ListBox1.SelectedIndex = ListBox1.Items.Count - 1

            Catch ex As Exception
                Button2.Enabled = True
                Label1.Text = "更新並未完成。"
                Me.Show()
                MsgBox("例外狀況: " & Enterkey & ex.Message)
                ListBox1.Items.Add("更新並未完成。")
                ListBox1.Items.Add("例外狀況: " & Enterkey & ex.Message)
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
                NotifyIcon1.Text = "旭麗更新服務員"
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Each manifest line must be "name,version,url". Because every line overwrites the three
    ''' fields, only the last line's values are used. A line with fewer than three fields shows an
    ''' error and closes the form before the manifest file is deleted.
    ''' </summary>
    Public Sub 解析記錄檔()
        Try
            Using sr As StreamReader = File.OpenText(destinationFileName)
                Dim s As String
                s = sr.ReadLine
                Do While Not (s Is Nothing)
                    Dim GetSetting() As String = Split(s, ",")
                    Try
                        ProgramName = GetSetting(0).Trim

                        LatestVersion = GetSetting(1).Trim
                        NewFileDownloadPath = GetSetting(2).Trim

                    Catch ex As Exception
                        MsgBox("記錄檔內容錯誤。")
                        Me.Close()
                        Exit Sub
                    End Try

                    s = sr.ReadLine
                Loop
            End Using
            ' After a successful parse, the manifest is removed so the next check always downloads
            ' a fresh copy.
            If File.Exists(destinationFileName) Then
                File.Delete(destinationFileName)
            End If

        Catch ex As Exception
            ' Let the user know what went wrong.
            MessageBox.Show("檔案無法開啟或讀取。" & System.Environment.NewLine + _
               "請確認檔案名稱是否正確，以及您是否有讀取權限。" & _
               System.Environment.NewLine + System.Environment.NewLine + _
               "例外狀況：" & ex.Message)


        End Try


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The timer disables itself after one tick, so the form is hidden once per download and not
    ''' repeatedly.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Timer1.Enabled = True Then
            Me.Hide()
        End If
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' The source archive is deleted whether decompression succeeds or fails. The result follows
    ''' the same convention as FileCopy: empty on success, a message on failure, including when
    ''' either path is empty.
    ''' </summary>
    Public Function 解壓縮檔案(ByVal SourceFile As String, ByVal DestinationFile As String) As String
        If SourceFile.Length > 0 AndAlso DestinationFile.Length > 0 Then
            Try
                m_ZipUtility.DecompressFile(SourceFile, DestinationFile)
                If File.Exists(SourceFile) Then
                    File.Delete(SourceFile)
                End If

                Return ""
            Catch ex As Exception
                If File.Exists(SourceFile) Then
                    File.Delete(SourceFile)
                End If
                Return "解壓縮檔案過程中發生錯誤!" & Environment.NewLine + ex.Message
            End Try
        Else
            Return "路徑為空，解壓縮失敗。"
        End If

    End Function
    Public Function 取得應用程式版本號碼(ByVal FileName As String) As String
        Dim Info As FileVersionInfo

        Try
            Info = FileVersionInfo.GetVersionInfo(FileName)
            Return Info.FileMajorPart & "." & Info.FileMinorPart & "." & Info.FilePrivatePart
        Catch ex As Exception
            MsgBoxA("無法取得系統版本號碼，程式可能不存在。" & vbCrLf & "錯誤訊息: " & ex.Message, "訊息")
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' File.Copy is called with overwrite on, so an existing target is replaced. Errors are
    ''' returned as text rather than thrown, so callers can show them in the list.
    ''' </summary>
    Public Function FileCopy(ByVal SourceFile As String, ByVal DestinationFile As String) As String

        Try
            File.Copy(SourceFile, DestinationFile, True)
        Catch ex As Exception

            Return ex.Message
        End Try

        Return ""
    End Function
    ''' <summary>
    ''' The blacklist is downloaded to the temp folder, and each of its lines is tested as a
    ''' substring of the company name. For example, the line "X" matches the name "X Ltd". The temp
    ''' copy is deleted on every path.
    ''' </summary>
    Public Function CheckBlackName(ByVal CompanyName As String) As Boolean

        Dim MyWebClient As New WebClient()
        Try
            MyWebClient.DownloadFile("http://software.example/download/Upinfo/PlateBlackName.tmp", TempPath & "PlateBlackName.tmp")

            MyWebClient = Nothing
            Dim lines As String()
            lines = File.ReadAllLines(TempPath & "PlateBlackName.tmp", Encoding.UTF8)
            Dim s As String
            For Each s In lines
                ' InStr returns the match position, or 0 when there is none, and any nonzero
                ' position counts as True.
                If InStr(CompanyName, s) Then

                    MsgBoxA("抱歉，您已經過了保固期，無法獲得免費更新。" & Enterkey & Enterkey _
                            & "目前，您可以以一個優惠的價格購買昇級版本，並同時享有壹年的維護保固與免費更新服務。" & Enterkey & Enterkey _
                            & "旭麗國際有限公司" & Enterkey & "http://software.example", "訊息")
                    File.Delete(TempPath & "PlateBlackName.tmp")
                    Return True

                End If
            Next

            If File.Exists(TempPath & "PlateBlackName.tmp") Then
                File.Delete(TempPath & "PlateBlackName.tmp")
            End If
            Return False
        Catch ex As Exception
            If File.Exists(TempPath & "PlateBlackName.tmp") Then
                File.Delete(TempPath & "PlateBlackName.tmp")
            End If
            ' On an exception, the form is closed and the function reaches its end without a
            ' Return, so it yields False.
            MsgBoxA("更新遇到例外狀況，請連繫原廠。" & Enterkey & ex.Message, "訊息")
            Me.Close()

        End Try


    End Function
    ''' <summary>
    ''' Message is filled only when IsAvailable throws. In that case, the function falls through and
    ''' returns False by default.
    ''' </summary>
    Public Function 測試本機網路(ByRef Message As String) As Boolean
        Cursor.Current = Cursors.WaitCursor
        Try
            Message = ""
            Application.DoEvents()
            If My.Computer.Network.IsAvailable Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Message = ex.Message
            Exit Try
        End Try
        Cursor.Current = Cursors.Default

    End Function


End Class
