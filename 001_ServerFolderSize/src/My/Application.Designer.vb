Namespace My

    Partial Friend Class MyApplication

        '起動時に表示するメイン フォーム
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ServerFolderSize.frmMain
        End Sub
    End Class
End Namespace
