Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.旭麗更新服務員.Frm_Lab更新服務員
        End Sub
    End Class
End Namespace
