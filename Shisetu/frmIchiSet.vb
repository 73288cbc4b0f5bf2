''' <summary>
''' Lets the user view, add, reorder by row, rename and delete the PDF location-map files registered
''' for the current project, stored as IMAGE records with 種別 = 3 and copied into a per-project
''' folder under TEMP. On load, SetSpread fills the grid from the database and marks in yellow any
''' row whose file is missing from that folder. Frame state records whether anything was changed in
''' iIchizuUpFlg and how many files were missing in iiErr. Each grid row keeps the shown name in
''' column 1, the name loaded from the database in hidden column 3 and the chosen source path in
''' hidden column 4. On save, pbSet_Click checks for missing and duplicate names, then replaces
''' every type-3 record for the project with the grid contents and copies or deletes the files to
''' match.
''' </summary>
Friend Class frmIchiSet
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set only by setPDFfile when a file is picked; pbBack_Click asks before discarding, and
    ''' pbSet_Click writes to the database only while it is True.
    ''' </summary>
    Private iIchizuUpFlg As Boolean     '位置図更新フラグ(true=更新あり false=更新なし)
    ''' <summary>
    ''' Count of records whose file was missing from the TEMP folder during SetSpread;
    ''' frmIchiSet_Shown warns when it is nonzero.
    ''' </summary>
    Private iiErr As Integer            '同一ファイル数

    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        ' Sends an F1 keystroke so the help button shows help through the same F1 handling as the
        ' keyboard.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub frmIchiSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' The help file is looked up next to the application executable, and topic 14005 is
            ' opened.
            System.Windows.Forms.Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "14005")
        End If
    End Sub

    Private Sub frmIchiSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        '工事名を表示
        tbKojiName.Text = gsOrgArray(0)

        ' Starts unchanged, so closing straight after loading needs no confirmation.
        iIchizuUpFlg = False

        '工事番号を画面に表示
        DataGridView1.ColumnCount = 5
        ' Column 3 holds the file name as read from the database, and column 4 holds the full path
        ' of a newly chosen file; both stay hidden.
        DataGridView1.Columns(3).Visible = False
        DataGridView1.Columns(4).Visible = False
        ' Ten empty rows are the default when the project has no records; SetSpread enlarges this
        ' when it finds records.
        DataGridView1.RowCount = 10

        'スプレッドにデータを設定
        Call SetSpread()
        ' Clearing the current cell leaves no row framed by DataGridView1_RowPostPaint, because
        ' CurrentCellAddress.Y becomes -1.
        DataGridView1.CurrentCell = Nothing

        ' レコードバー表示
        Call TitleBer(Me, False)

    End Sub

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        Dim iRet As Integer
        Dim sMsg As String

        '更新があった場合
        If iIchizuUpFlg Then

            '未登録メッセージ表示
            sMsg = "設定された位置図情報があります。" _
                       & Chr(13) & Chr(13) & "登録せずに戻りますか。"

            '確認メッセージ表示
            iRet = MsgBox(sMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "未登録確認")

            '戻る場合
            If iRet = MsgBoxResult.Yes Then
                ''終了
                Me.Close()
            End If

        Else
            ''終了
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Loads the project's location-map records into the grid in recordset order, one row per
    ''' record starting at row 0. It sets iiErr as a side effect. Any exception is reported in a
    ''' message box rather than thrown.
    ''' </summary>
    Private Sub SetSpread()

        Dim iRecMAX As Integer      'レコード数
        Dim lCount As Integer '行数
        Dim sSQL As String          'SQL文
        Dim Rs As DAO.Recordset     'レコードセット
        Dim sFileName As String '位置図PDFファイル名
        Dim sFolder As String

        Try

            ' Reset before reading so frmIchiSet_Shown counts only this load.
            iiErr = 0

            '施設管理データベースのオープン
            If Not pSisetuOpenDB() Then
                ' When the database cannot be opened the grid keeps the ten empty rows set in
                ' Load.
                Exit Sub
            End If

            '位置図情報を取得する SQL
            sSQL = "SELECT * FROM IMAGE"
            ' Single quotes in the project number are doubled so they stay inside the SQL string
            ' literal.
            sSQL = sSQL & " WHERE 工事番号='" & Replace(gsKoji_no(0), "'", "''") & "'"
            sSQL = sSQL & " AND 種別 = 3"
            Rs = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If Not Rs.EOF Then

                ' レコード数の取得
                Rs.MoveLast()
                ' RecordCount is only complete after MoveLast on a dynaset, which is why the move
                ' comes first.
                iRecMAX = Rs.RecordCount

                ' スプレッドの行数設定
                iRecMAX = (CInt(iRecMAX / 10) + 1) * 10

                ' レコードセットを先頭に移動
                Rs.MoveFirst()

                'フォルダの設定
                sFolder = "\TEMP\" & gsKoji_no(0) & "\"
                ' The folder is built relative to gsAppFPath, with "?" in the project number
                ' turned into "_".
                sFolder = ConvStr(Replace(sFolder, "?", "_", 1, -1, CompareMethod.Text))
                ' スプレッドの行数設定
                DataGridView1.RowCount = iRecMAX

                ' Grid row index; it advances with each record, so row n shows the nth record
                ' returned.
                lCount = 0

                ' レコード番号ループ
                While Rs.EOF = False

                    sFileName = ConvStr(Rs.Fields("ファイル名").Value)

                    '一時フォルダ内にファイルが存在しない場合
                    If Not System.IO.File.Exists(gsAppFPath & sFolder & sFileName) Then
                        iiErr = iiErr + 1
                        With DataGridView1
                            .Item(1, lCount).Style.BackColor = Color.FromArgb(255, 255, 0)
                        End With
                    End If

                    ' 位置図ファイル名を表示
                    DataGridView1.Item(1, lCount).Value = sFileName

                    ' ファイル名を表示
                    DataGridView1.Item(3, lCount).Value = sFileName

                    ' 次のレコードを読み込み
                    Rs.MoveNext()

                    ' カウントアップ
                    lCount = lCount + 1
                End While

                ' レコードセットをクローズ
                Rs.Close()

            End If

            ''施設管理データベースのクローズ
            Call pSisetuCloseDB()

        Catch ex As Exception

            ' Errors are shown, not thrown, so the form still opens with whatever rows were
            ' filled.
            MsgBox("位置図設定：一覧表作成でエラーが発生しました。" & " (" & ex.Message & ")", MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Saves the grid as the project's complete list of location maps and then closes the form. The
    ''' yellow and duplicate checks run first; the database is changed only after the user confirms
    ''' the order.
    ''' </summary>
    Private Sub pbSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbSet.Click

        Dim iRecCount As Integer '行数
        Dim sSQL As String          'SQL文
        Dim Rs As DAO.Recordset     'レコードセット
        Dim sMsg As String
        Dim prevFile As String '登録前ファイル名
        Dim nowFile As String '登録後ファイル名
        Dim orgFileName As String '元ファイル名
        Dim sFolder As String
        Dim sExistFlg As Boolean
        Dim sDuplFlg As Boolean

        '黄色ファイルが存在したら終了
        sExistFlg = ExistCheck()
        ' ExistCheck returns False while any yellow (missing) row remains; those rows must be
        ' replaced or deleted first.
        If sExistFlg = False Then
            sMsg = "黄色で表示されているファイルは、削除された為、存在しません。" _
             & Chr(13) & Chr(13) & "再度、登録し直して下さい。"

            MsgBox(sMsg, MsgBoxStyle.Exclamation, "位置図ファイル再登録")
            Exit Sub
        End If

        '同一名称ファイルが存在したら終了
        sDuplFlg = DuplicateCheck()
        ' DuplicateCheck also paints duplicated names pink, so the user can see which rows clash.
        If sDuplFlg = True Then
            sMsg = "同一名称のファイルが存在します。" & Chr(13) & "ファイル名を変更し、再度登録し直して下さい。"

            MsgBox(sMsg, MsgBoxStyle.Exclamation, "位置図ファイル再登録")
            Exit Sub
        End If

        '施設管理データベースのオープン
        If Not pSisetuOpenDB() Then
            Exit Sub
        End If

        '更新があった場合
        If iIchizuUpFlg Then

            ' 確認メッセージ
            sMsg = "選択された位置図ファイルは電子納品出力時、上から順に" _
                & Chr(13) & Chr(13) & "I001.PDF、I002.PDF、I003.PDF ...のファイル名で出力されます。" _
                & Chr(13) & Chr(13) & "この並びで登録しますか？"

            ' 削除確認メッセージの表示
            If MsgBox(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "位置図ファイル登録") = MsgBoxResult.No Then
                ' Declining leaves the database open only until this close, and the form stays
                ' open for further edits.
                Call pSisetuCloseDB()
                Exit Sub
            End If

            '工事分が登録されているデータを一旦削除する
            ' SQL文字抽出
            sSQL = "DELETE FROM IMAGE WHERE 工事番号='" & Replace(gsKoji_no(0), "'", "''") & "' AND 種別 = 3"
            ' All type-3 records for the project are removed and rebuilt from the grid below, so
            ' the grid becomes the whole list.
            gSisetuDB.Execute(sSQL)

            '登録先フォルダの作成

            sFolder = MakeFolder()

            'レコードセットの設定
            sSQL = "SELECT * FROM IMAGE"
            ' The recordset is opened only to append new rows with AddNew, so no WHERE clause is
            ' needed.
            Rs = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' Blank rows are skipped, but the row index still sets 整理番号１; files in rows 0 and 2
            ' are stored with numbers 1 and 3.
            For iRecCount = 0 To (DataGridView1.RowCount - 1)

                If Not DataGridView1.Item(1, iRecCount).Value Is Nothing Then

                    If ConvStr(DataGridView1.Item(1, iRecCount).Value).Length > 0 Then

                        '今回登録するPDFファイル名を取得
                        nowFile = ConvStr(DataGridView1.Item(1, iRecCount).Value)

                        'DBに登録
                        Rs.AddNew()
                        Rs.Fields("工事番号").Value = gsKoji_no(0)
                        Rs.Fields("種別").Value = 3
                        ' The stored number follows grid position, which fixes the export order
                        ' announced in the confirmation message.
                        Rs.Fields("整理番号１").Value = iRecCount + 1
                        Rs.Fields("ファイル名").Value = ConvStr(DataGridView1.Item(1, iRecCount).Value)
                        Rs.Update()

                        '条件が元ファイルである場合
                        If Not DataGridView1.Item(3, iRecCount).Value Is Nothing Then

                            If ConvStr(DataGridView1.Item(3, iRecCount).Value).Length > 0 Then

                                ' A differing name means the row's file was replaced, so the old
                                ' copy in the project folder is deleted.
                                If ConvStr(DataGridView1.Item(1, iRecCount).Value) <> ConvStr(DataGridView1.Item(3, iRecCount).Value) Then

                                    '更新前のファイル名を保存
                                    prevFile = ConvStr(DataGridView1.Item(3, iRecCount).Value)
                                    '前回位置図ファイル名を削除
                                    System.IO.File.Delete(sFolder & "\" & prevFile)

                                End If

                            End If

                        End If

                        '位置図ファイルが挿入された場合
                        If Not DataGridView1.Item(4, iRecCount).Value Is Nothing Then

                            ' Column 4 is filled only by setPDFfile, so only newly chosen files
                            ' are copied; rows loaded from the database rely on the copy already
                            ' in the folder.
                            If ConvStr(DataGridView1.Item(4, iRecCount).Value).Length > 0 Then

                                orgFileName = ConvStr(DataGridView1.Item(4, iRecCount).Value)

                                Try
                                    'ファイルを一時格納用フォルダにコピーする
                                    System.IO.File.Copy(orgFileName, sFolder & "\" & nowFile, True)
                                Catch ex As System.UnauthorizedAccessException
                                    ' Only access-denied errors are caught here; the loop then
                                    ' goes on with the next row.
                                    MsgBox("位置図ファイルコピー失敗　" & ex.Message)
                                End Try

                            End If

                        End If

                    End If

                End If

            Next iRecCount

            ''レコードセットの終了
            Rs.Close()

        End If

        ''施設管理データベースのクローズ
        Call pSisetuCloseDB()

        Me.Close()

    End Sub
    ''' <summary>
    ''' Returns False as soon as any name cell carries the yellow missing-file colour set by
    ''' SetSpread, and True when none does.
    ''' </summary>
    Public Function ExistCheck() As Boolean

        Dim i As Integer

        For i = 0 To (DataGridView1.RowCount - 1)
            With DataGridView1
                If .Item(1, i).Style.BackColor = Color.FromArgb(255, 255, 0) Then
                    Return False
                End If
            End With
        Next

        Return True

    End Function
    ''' <summary>
    ''' Creates TEMP under gsAppFPath and then the project subfolder if either is absent, and
    ''' returns the project folder path without a trailing separator.
    ''' </summary>
    Public Function MakeFolder() As String

        Dim sParent As String
        Dim sFolder As String

        sFolder = ""

        sParent = gsAppFPath & "\TEMP"

        ' CreateDirectory is called level by level, each only when its folder does not exist.
        If Not System.IO.Directory.Exists(sParent) Then

            ' フォルダの作成
            System.IO.Directory.CreateDirectory(sParent)

        End If

        sFolder = sParent & "\" & gsKoji_no(0)

        If Not System.IO.Directory.Exists(sFolder) Then

            ' フォルダの作成
            System.IO.Directory.CreateDirectory(sFolder)

        End If

        Return sFolder

    End Function

    ''' <summary>
    ''' Adds ten more empty rows. The delete button is turned off because the current selection no
    ''' longer has to be a filled name cell.
    ''' </summary>
    Private Sub pbIchizuAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbIchizuAdd.Click

        pbIchizuDel.Enabled = False

        DataGridView1.RowCount = DataGridView1.RowCount + 10

    End Sub

    ''' <summary>
    ''' Clears the current row after confirmation, and removes the database record and stored file
    ''' only if no other row still uses the same name.
    ''' </summary>
    Private Sub pbIchizuDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbIchizuDel.Click

        Dim iRet As Integer
        Dim sFileName As String
        Dim sFilePath As String
        Dim sFolder As String
        Dim iRow As Integer
        Dim sSQL As String
        Dim sDup As Boolean

        sFilePath = ""
        ' The row comes from the current cell; DataGridView1_CellClick enables this button only
        ' when that cell is a filled name cell.
        iRow = DataGridView1.CurrentCell.RowIndex

        Try

            sFileName = ConvStr(DataGridView1.Item(1, iRow).Value)

            ' 削除確認メッセージの表示
            iRet = MsgBox("'" & sFileName & "'の位置図情報を" & Chr(13) & Chr(13) & "削除してもよろしいですか。", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "位置図情報削除")

            If iRet = MsgBoxResult.Yes Then

                ' Checked before the cells are cleared, because DuplicateCheck counts the row's
                ' own name; afterwards it would no longer match.
                sDup = DuplicateCheck(iRow)

                With DataGridView1
                    .Item(1, iRow).Value = ""
                    .Item(3, iRow).Value = ""
                    .Item(4, iRow).Value = ""
                    ' Clearing the colour also removes a yellow or pink mark, so this row no
                    ' longer blocks saving.
                    .Item(1, iRow).Style.BackColor = Color.White
                    .Item(1, iRow).Style.SelectionBackColor = Color.White
                End With

                ' When another row still has the same name, the record and file are left in place
                ' for that row.
                If sDup = False Then

                    '施設管理データベースのオープン
                    If Not pSisetuOpenDB() Then
                        Exit Sub
                    End If

                    ' SQL文字抽出
                    sSQL = "DELETE FROM IMAGE"
                    sSQL = sSQL & " WHERE 工事番号='" & Replace(gsKoji_no(0), "'", "''") & "'"
                    sSQL = sSQL & " AND 種別=3"
                    ' Only records with this exact file name are deleted, with quotes doubled as
                    ' in the other queries.
                    sSQL = sSQL & " AND ファイル名='" & Replace(sFileName, "'", "''") & "'"
                    gSisetuDB.Execute(sSQL)

                    '施設管理データベースのクローズ
                    Call pSisetuCloseDB()

                    sFolder = "\TEMP\" & gsKoji_no(0) & "\"
                    sFolder = sFolder.Replace("?", "_")

                    ' The path is built the same way as in SetSpread, so it points to the copy
                    ' that SetSpread checked.
                    sFilePath = gsAppFPath & sFolder & sFileName

                    If System.IO.File.Exists(sFilePath) Then
                        System.IO.File.Delete(sFilePath)
                    End If

                End If


            Else
                '削除せず終了
                Exit Sub
            End If

            pbIchizuDel.Enabled = False

        Catch ex As Exception
            MsgBox("位置図設定：削除でエラーが発生しました。" & " (" & ex.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' With no argument, compares every filled name with each later row, paints both rows of every
    ''' match pink and returns True if any match was found. With a row number, returns True as soon
    ''' as that row's name occurs in two or more rows, counting itself; it paints nothing.
    ''' </summary>
    Public Function DuplicateCheck(Optional ByVal rowno As Integer = -1) As Boolean

        Dim CheckRet As Boolean = False

        Dim i, j, k As Integer
        Dim iCount As Integer

        If rowno = -1 Then

            ' The outer loop stops at the next-to-last row because the inner loop always starts
            ' one row below it.
            For i = 0 To (DataGridView1.RowCount - 2)

                iCount = 0

                If Not DataGridView1.Item(1, i).Value Is Nothing Then

                    If ConvStr(DataGridView1.Item(1, i).Value).Length > 0 Then

                        For j = (i + 1) To (DataGridView1.RowCount - 1)

                            If Not DataGridView1.Item(1, j).Value Is Nothing Then

                                If ConvStr(DataGridView1.Item(1, j).Value).Length > 0 Then

                                    If ConvStr(DataGridView1.Item(1, i).Value) = ConvStr(DataGridView1.Item(1, j).Value) Then
                                        iCount = iCount + 1
                                        ' Any match is enough to flag both rows; earlier colours
                                        ' are not reset here.
                                        If iCount > 0 Then
                                            CheckRet = True
                                            With DataGridView1
                                                .Item(1, i).Style.BackColor = Color.FromArgb(247, 171, 166)
                                                .Item(1, i).Style.SelectionBackColor = Color.FromArgb(247, 171, 166)
                                                .Item(1, j).Style.BackColor = Color.FromArgb(247, 171, 166)
                                                .Item(1, j).Style.SelectionBackColor = Color.FromArgb(247, 171, 166)
                                            End With
                                        End If
                                    End If

                                End If
                            End If

                        Next j

                    End If
                End If
            Next i
        Else

            iCount = 0

            If Not DataGridView1.Item(1, rowno).Value Is Nothing Then

                If ConvStr(DataGridView1.Item(1, rowno).Value).Length > 0 Then

                    ' Counting includes the row itself, so a count of 2 means at least one other
                    ' row has the same name.
                    For k = 0 To (DataGridView1.RowCount - 1)

                        If Not DataGridView1.Item(1, k).Value Is Nothing Then

                            If ConvStr(DataGridView1.Item(1, rowno).Value) = ConvStr(DataGridView1.Item(1, k).Value) Then
                                iCount = iCount + 1
                                If iCount > 1 Then
                                    Return True
                                End If
                            End If
                        End If
                    Next k

                End If
            End If

        End If

        ' Reached in the single-row case only when no second match was found, so CheckRet is still
        ' False there.
        DuplicateCheck = CheckRet

    End Function

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' Only a click on a name cell changes the delete button; header clicks (row -1) and other
        ' columns leave it as it is.
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            If Not DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value Is Nothing AndAlso ConvStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value).Length > 0 Then
                pbIchizuDel.Enabled = True
            Else
                pbIchizuDel.Enabled = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' A click on column 0 opens the row's file, and a click on column 2 lets the user choose a new
    ''' file for the row.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Dim sFilePath As String
        Dim sFolder As String

        sFilePath = ""
        sFolder = ""

        Try

            '確認選択時
            If e.ColumnIndex = 0 Then

                ' A newly chosen source path in column 4 takes priority, so the user sees the file
                ' that will be copied on save.
                If Not DataGridView1.Item(4, e.RowIndex).Value Is Nothing AndAlso ConvStr(DataGridView1.Item(4, e.RowIndex).Value).Length > 0 Then
                    sFilePath = ConvStr(DataGridView1.Item(4, e.RowIndex).Value)
                ElseIf Not DataGridView1.Item(2, e.RowIndex).Value Is Nothing AndAlso ConvStr(DataGridView1.Item(2, e.RowIndex).Value).Length > 0 Then
                    sFolder = "\TEMP\" & gsKoji_no(0) & "\"
                    sFolder = sFolder.Replace("?", "_")
                    ' Otherwise the copy in the project TEMP folder, named after column 1, is
                    ' opened.
                    sFilePath = gsAppFPath & sFolder & ConvStr(DataGridView1.Item(1, e.RowIndex).Value)
                Else
                    Exit Sub
                End If

                '元ファイルを開く
                If System.IO.File.Exists(sFilePath) Then

                    ' Opens the file with its associated program through the Windows shell;
                    ' nothing happens when the file does not exist.
                    Call WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", sFilePath, "", "", 1)

                End If

            ElseIf e.ColumnIndex = 2 Then

                '位置図ファイルが押された場合
                setPDFfile(e.RowIndex)

            End If

        Catch ex As Exception
            MsgBox("位置図設定：確認、ファイル読込でエラーが発生しました。" & " (" & ex.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Asks for a PDF and, on OK, places its file name in column 1 and its full path in column 4
    ''' for pbSet_Click to copy. It sets iIchizuUpFlg.
    ''' </summary>
    Private Sub setPDFfile(ByVal rowno As Integer)

        ''開くファイルの選択を行う
        Dim ofd As New OpenFileDialog()

        ofd.Filter =
            "PDFファイル(*.PDF)|*.PDF"
        ofd.Title = "ファイルを開く"
        ' RestoreDirectory puts the process current directory back after the dialog closes.
        ofd.RestoreDirectory = True

        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき
            DataGridView1.Item(1, rowno).Value = System.IO.Path.GetFileName(ofd.FileName)
            DataGridView1.Item(4, rowno).Value = ofd.FileName
            ' White clears a yellow or pink mark, since the row now refers to a chosen file.
            DataGridView1.Item(1, rowno).Style.BackColor = Color.White
            ' Clearing the selection prevents deleting the new row before it is saved, matching
            ' the disabled button.
            DataGridView1.CurrentCell = Nothing
            pbIchizuDel.Enabled = False
            iIchizuUpFlg = True

        End If

    End Sub

    ''' <summary>
    ''' Starts the file through the shell and blocks until the started process exits; failures are
    ''' shown in a message box.
    ''' </summary>
    Private Sub openFile(ByVal FilePath As String)

        Dim myProcessInfo As New ProcessStartInfo()
        Dim myProcess As New Process()
        Dim myStr As New ArrayList
        Try
            myProcessInfo.FileName = FilePath
            myProcessInfo.CreateNoWindow = False
            myProcessInfo.WindowStyle = ProcessWindowStyle.Normal

            myProcess.StartInfo = myProcessInfo

            '起動
            If myProcess.Start() Then
                myProcess.WaitForExit()
            Else
                MessageBox.Show("起動に失敗しました。", "エラー", MessageBoxButtons.OK)
            End If

        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so the count set by SetSpread is already known and the warning
    ''' appears over the visible grid.
    ''' </summary>
    Private Sub frmIchiSet_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim sMsg As String

        ' The Integer is used as a condition, so any nonzero count shows the message.
        If iiErr Then
            '表示必要時

            sMsg = "黄色で表示されているファイルは、削除された為、存在しません。" _
             & Chr(13) & Chr(13) & "再度、登録し直して下さい。"

            MsgBox(sMsg, MsgBoxStyle.Exclamation, "位置図ファイル再登録")
        End If

    End Sub

    ''' <summary>
    ''' Draws a 2-pixel black frame around the row that holds the current cell, after the row's
    ''' normal painting.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint

        ' DataGridViewオブジェクトを取得
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        If e.RowIndex >= 0 Then
            If dgv.CurrentCellAddress.Y = e.RowIndex Then
                '対象セルを黒の二重線で囲む
                Dim indexPen As New Pen(Color.Black, 2)
                Dim x, y, x2 As Integer
                ' Left edge starts after the row header when headers are visible.
                x = CInt(IIf(dgv.RowHeadersVisible, dgv.RowHeadersWidth, 0))
                y = e.RowBounds.Top + 1
                ' Right edge is the total width of visible columns shifted by the horizontal
                ' scroll, so the frame follows scrolling.
                x2 = CInt(x + dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - dgv.HorizontalScrollingOffset)
                e.Graphics.DrawLine(indexPen, x, y, x2, y)                'row上線
                e.Graphics.DrawLine(indexPen, x, y, x, y + e.RowBounds.Height - 1)          'row左線
                e.Graphics.DrawLine(indexPen, x2, y, x2, y + e.RowBounds.Height - 1)        'row右線
                ' Bottom line is drawn one pixel inside the row so the next row's painting does
                ' not cover it.
                y = e.RowBounds.Top + e.RowBounds.Height - 1
                e.Graphics.DrawLine(indexPen, x, y, x2, y)                'row下線
                indexPen.Dispose()
            End If
        End If

    End Sub
End Class
