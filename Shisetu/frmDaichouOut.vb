' Lets the user pick a folder for exporting or importing road ledger spreadsheets, with the
' direction set by gintInputDaichoFlg. On load, the last folder is read from the ini file, falling
' back to the current directory if it is blank or missing. The drive, directory and .xls file
' lists are then pointed at that folder. Changing the drive or directory keeps fsPath in step. Run
' opens three databases, then either exports and saves the folder, or checks the folder for
' matching ledger files and hands them to frmDaichouIn; the databases are closed on both the
' success and error paths.
Imports VB = Microsoft.VisualBasic

Friend Class frmDaichouOut
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Chosen folder, kept current by Load and dirWrite_Change and published to gstrDaichoFilePath
	''' when Run is pressed.
	''' </summary>
	Private fsPath As String
	Private ilBack As Integer
    ''' <summary>
    ''' Help topic for the current mode, set in Load and read by the F1 handler.
    ''' </summary>
    Dim HelpContextID As String
	
	Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
		SendKeys.Send("{F1}")
	End Sub
	
	Private Sub dirWrite_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirWrite.Change
		
		' The file list follows the directory so ChkFileDaicho can match against its entries.
		filWrite.Path = dirWrite.Path
		
		fsPath = dirWrite.Path
		
	End Sub
	
	
    Private Sub drvWrite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvWrite.SelectedIndexChanged
		
		
		Try
			dirWrite.Path = drvWrite.Drive
		Catch ex As Exception
			' If the drive cannot be opened (for example an empty removable drive), the drive box
			' is reset to the drive of the current directory.
			drvWrite.Drive = dirWrite.Path
		End Try
	End Sub
	
    Private Sub frmDaichouOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, HelpContextID) 'New Control 追加
        End If

    End Sub
	
	Private Sub frmDaichouOut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim SP As String
        Dim Fs As IniAccess
		
        Fs = New IniAccess(gsSisetuIni, 255)

        ' Modes 1, 4 and 6 export while 2, 3 and 5 import; any other value leaves SP unset, so the
        ' check below falls back to CurDir.
        Select Case gintInputDaichoFlg
            Case 1, 4, 6
                Me.Text = gstrSystemTitle & "　（道路台帳出力：フォルダ指定）"
                SP = pStrCorrect(Fs.GetProfile("Daichou", "Daichou_Out_Path").ToString)
                HelpContextID = "13102"
            Case 2, 3, 5
                Me.Text = gstrSystemTitle & "　（道路台帳読込：フォルダ指定）"
                SP = pStrCorrect(Fs.GetProfile("Daichou", "Daichou_In_Path").ToString)
                HelpContextID = "12004"
        End Select
		
		If RTrim(SP) = "" Or System.IO.Directory.Exists(SP) = False Then
			SP = CurDir
		End If
		
		
		' Drive is set before the path so the directory box is already on the right drive.
		drvWrite.Drive = SP
		dirWrite.Path = SP
		
		filWrite.Pattern = "*.xls"
		
		' For the compatibility DirListBox, DirListIndex refers to the currently open folder, so
		' fsPath starts as SP.
		fsPath = dirWrite.DirList(dirWrite.DirListIndex)

        TitleBer(Me, False)
		
	End Sub
	
	Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
    Private Sub pbRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbRun.Click

        Dim MsgResult As MsgBoxResult
        Dim Fs As IniAccess
        Fs = New IniAccess(gsSisetuIni, 255)

        Try
            ' Only mode 1 asks for confirmation, and only mode 1 passes True as OutDaicho's second
            ' argument.
            If gintInputDaichoFlg = 1 Then

                MsgResult = MsgBox("道路台帳を出力します。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, gstrSystemTitle)
                If MsgResult = MsgBoxResult.Cancel Then Exit Sub

            End If


            gstrDaichoFilePath = fsPath


            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Any failed open jumps to Catch, which calls all three close routines whether or not
            ' each database was opened.
            If pSisetuOpenDB() = False Then Throw New Exception("エラーメッセージ")
            If pPrOpenDB() = False Then Throw New Exception("エラーメッセージ")

            If pHistoryOpenDB() = False Then Throw New Exception("エラーメッセージ")

            Select Case gintInputDaichoFlg
                Case 1, 4, 6

                    If gintInputDaichoFlg = 1 Then
                        OutDaicho(False, True)
                    Else
                        OutDaicho(False, False)
                    End If

                    ' Only the export path is saved back to the ini file here.
                    Fs.SetProfile("Daichou", "Daichou_Out_Path", gstrDaichoFilePath)

                Case 2, 3, 5
                    ' ChkFileDaicho fills gstrDaichoFileName with the files frmDaichouIn reads.
                    If ChkFileDaicho() = False Then
                        Throw New Exception("エラーメッセージ")

                    End If


            End Select

            Call pPrCloseDB()
            Call pSisetuCloseDB()
            Call pHistoryCloseDB()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Select Case gintInputDaichoFlg
                Case 1
                Case 2, 3, 5
                    frmDaichouIn.ShowDialog()
                    If frmDaichouIn.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    End If
                    ' Disposing the default instance means the next ShowDialog creates a fresh
                    ' form.
                    frmDaichouIn.Dispose()
                Case 4
                Case 6
            End Select

            pnlProgressbar1.Visible = False
            Me.Close()

            Exit Sub
        Catch ex As Exception
            ' On error the form stays open so another folder can be chosen.
            Call pPrCloseDB()
            Call pSisetuCloseDB()
            Call pHistoryCloseDB()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            pnlProgressbar1.Visible = False
        End Try

    End Sub

    Private Function ChkFileDaicho() As Boolean

        Dim bRtn As Boolean
        Dim SQL As String
        Dim fs As DAO.Recordset
        Dim i, j As Integer
        Dim sFile As String, sBaseFile As String

        bRtn = False
        ' giOyaPos of -1 takes ledger names for every table; otherwise only rows whose table
        ' number equals the selected name, with quotes doubled for the SQL literal.
        If giOyaPos = -1 Then
            SQL = " SELECT [台帳ファイル名] "
            SQL = SQL & " FROM [EXCELDAICHOU] "
            SQL = SQL & " WHERE [台帳ファイル名] IS NOT NULL "
            SQL = SQL & " GROUP BY [台帳ファイル名] "
            SQL = SQL & " ORDER BY [台帳ファイル名] "
        Else
            SQL = " SELECT [台帳ファイル名] "
            SQL = SQL & " FROM [EXCELDAICHOU] "
            SQL = SQL & " WHERE [表番号] = '" & Replace(gsOyaKousyuName(giOyaPos), "'", "''") & "' "
            SQL = SQL & " AND [台帳ファイル名] IS NOT NULL "
            SQL = SQL & " GROUP BY [台帳ファイル名] "
            SQL = SQL & " ORDER BY [台帳ファイル名] "
        End If
        fs = gprDB.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        gstrDaichoFileName = Nothing
        i = 0
        Do Until fs.EOF

            sFile = ConvStr(fs.Fields("台帳ファイル名").Value)
            ' Drops the extension, e.g. "A01.xls" gives "A01".
            sBaseFile = Mid(sFile, 1, InStrRev(sFile, ".") - 1)

            For j = 0 To filWrite.Items.Count - 1
				' Takes listed files whose names start with the base name, e.g. "A01.xls" and
				' "A01_2.xls", and skips any already added. The i = 0 test avoids calling
				' Array.IndexOf while the array is still Nothing.
				If 1 = InStr(1, filWrite.Items(j), sBaseFile) AndAlso (i = 0 OrElse Array.IndexOf(gstrDaichoFileName, filWrite.Items(j)) < 0) Then
                    i = i + 1
                    ' Entries are stored from index 1 to i, and index 0 stays empty.
                    ReDim Preserve gstrDaichoFileName(i)
                    gstrDaichoFileName(i) = filWrite.Items(j)
                End If
            Next
            fs.MoveNext()
        Loop
        fs.Close()
        fs = Nothing

        If i > 0 Then
            bRtn = True
        Else
            MsgBox("選択したフォルダに該当する施設の「道路台帳」が存在しません。", MsgBoxStyle.Critical, "道路台帳読込")
        End If

        ChkFileDaicho = bRtn

    End Function

End Class
