Public Class Form1
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim mclsDisk As New clsDisk
        Dim mPath As String
        ' Passes the form's window handle and a starting path to clsDisk.mFolderDlg, which returns
        ' a path string.
        mPath = mclsDisk.mFolderDlg(Me.Handle, "C:\\")

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim mFBD As New FolderBrowserDialog
            '上部に表示される説明テキストを指定する
            mFBD.Description = "ドライブ ＆ フォルダの選択"
        '初期選択されているディレクトリを指定する
        '指定しない（空の文字列）の時は、現在のディレクトリが選択される

        mFBD.RootFolder = Environment.SpecialFolder.Desktop
        ' This preset folder is selected when the dialog opens, beneath the Desktop root.
        mFBD.SelectedPath = "C:\app\電子納品"

        '「新しいフォルダー」ボタンを表示する（デフォルトTrue）
        mFBD.ShowNewFolderButton = False


        ' SendKeys queues these keys before ShowDialog, so the open dialog receives them: two tabs
        ' then Down and Up.
        SendKeys.Send("{TAB}{TAB}{DOWN}{UP}")

        'ダイアログを表示する
        mFBD.ShowDialog()

    End Sub
End Class
