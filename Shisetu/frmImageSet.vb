' Maintains the drawing and photo image files of one selected record: SetSpread fills
' DataGridView1 with kind 1 rows and DataGridView2 with kind 2 rows from the IMAGE table, and
' marks a row yellow when its saved copy under gsAppFPath\TEMP is missing. Picking a file in
' column 2 runs the setZumen or setSyasin checks and only stages the file in the grid, counted in
' iZmnUpFlg or iSsnUpFlg. pbSet_Click then rewrites each kind that has staged picks and copies the
' files into folders from MakeFolder. The delete buttons change the database and TEMP at once.
' Selection keys come from gsKoji_no(0) and gtImgSel.
Option Strict Off
Option Explicit On
Imports System.IO
''' <summary>
''' Each grid row uses column 1 for the shown file name, column 3 for the name loaded from the
''' database, column 4 for the full source path of a newly picked file, and column 5 for a status of
''' "0", "1" or "2" derived in SetSpread. Columns 0 and 2 act as click targets for viewing and
''' picking.
''' </summary>
Friend Class frmImageSet
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Number of drawing picks staged but not yet saved. It is raised before setZumen runs and
	''' lowered again when setZumen refuses the pick as a duplicate. A value of 1 or more makes
	''' pbSet_Click rewrite the drawing rows and makes the back and thumbnail buttons ask before
	''' leaving.
	''' </summary>
	Private iZmnUpFlg As Integer
	''' <summary>
	''' The same counter for photo picks, paired with setSyasin and DataGridView2.
	''' </summary>
	Private iSsnUpFlg As Integer
	''' <summary>
	''' Count of listed files whose saved copy was missing when SetSpread last ran. SetSpread resets
	''' it, both of its fills add to it, and frmImageSet_Shown reads it.
	''' </summary>
	Private iiErr As Integer

	Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
		
		' The button has no help logic of its own. Sending F1 lets frmImageSet_KeyDown open the
		' help, so both paths reach the same topic.
		SendKeys.Send("{F1}")
		
	End Sub
	
	Private Sub frmImageSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		
		If e.KeyCode = System.Windows.Forms.Keys.F1 Then
			
			' Opens topic 14003 of the help file in the application folder. The new Control only
			' fills the parent argument that ShowHelp requires.
			Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "14003")
		End If
		
	End Sub
	
	'********************************************************************************
	'処理概要　：画像設定　フォームロード
	'********************************************************************************
    Private Sub frmImageSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            '工事名・施設名の設定
            '工事名の設定
            tbKojiName.Text = gsOrgArray(0)
            '施設名取得
            tbShisetuName.Text = gtImgSel.tName

            ' Both pending-pick counters start at zero, so a freshly opened form never asks for
            ' confirmation on leaving.
            iZmnUpFlg = 0
            iSsnUpFlg = 0

            '図面種別C取得
            GetZumenTbl(gtImgSel.tKosh)

            '項目ワークテーブルの作成
            SetSpread()

            Dim IniFile As IniAccess
            ' The setting is compared after upper-casing, so "on" or "On" also select
            ' image-creation mode, and any other value selects thumbnail mode. The result goes to
            ' the shared gblnImageFlg, which pbThumb1_Click reads to choose the next form.
            IniFile = New IniAccess(gsSisetuIni, 255)
            If StrConv(IniFile.GetProfile("Mode", "イメージ作成機能").ToString(), VbStrConv.Uppercase) = "ON" Then
                gblnImageFlg = True
                ' Both buttons are relabelled together because a single handler serves both of
                ' them.
                pbThumb1.Text = "ｲﾒｰｼﾞ作成"
                pbThumb2.Text = "ｲﾒｰｼﾞ作成"
            Else
                gblnImageFlg = False
                pbThumb1.Text = "サムネイル"
                pbThumb2.Text = "サムネイル"
            End If

            'タイトルバー
            TitleBer(Me, False)

            Exit Sub

        Catch exc As System.Exception
            ' A failure in any step above leaves the later steps undone and only shows this
            ' message; the form still opens.
            MsgBox("画像設定：ロードでエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub
	
	
	'********************************************************************************
	'処理概要　：画像設定　戻るボタン押下
	'********************************************************************************
	Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
		
		Dim ret As Integer
		
		' The user is asked first only when picks are staged. Deletions made with the delete
		' buttons are already written to the database and to TEMP, so closing here does not undo
		' them.
		If (iZmnUpFlg >= 1) Or (iSsnUpFlg >= 1) Then
			ret = MsgBox("設定されたの画像情報があります。" & vbCr & vbCr & "登録せずに戻りますか。", vbYesNo + vbQuestion, "未登録確認")
			' 6 is the Yes result of MsgBox; any other answer keeps the form open.
			If ret <> 6 Then Exit Sub
		End If
		
		Me.Close()
		
	End Sub
	
	
	'********************************************************************************
	'処理概要　：SQL文字列リテラル用のエスケープ
	'********************************************************************************
	Private Function SqlStr(ByVal sValue As String) As String
		' Doubles each single quote so that a value placed between quotes in the SQL text stays
		' one literal; for example A'B becomes A''B. Every quoted key value in this form's WHERE
		' clauses passes through here.
		Return Replace(sValue, "'", "''")
	End Function
	
	
	'********************************************************************************
	'処理概要　：イメージファイルリスト表示
	'********************************************************************************
	Private Sub SetSpread()

        ' Rebuilds both grids from the IMAGE table. It first resets ten blank rows per grid, then
        ' fills DataGridView1 with kind 1 rows and DataGridView2 with kind 2 rows, marking missing
        ' files yellow and counting them in iiErr. Both fills share one connection, opened in the
        ' first block and closed at the end of the second.
        Dim i, lRowMax As Integer

        '項目ワークテーブルの作成
        DataGridView1.RowCount = 10
        DataGridView2.RowCount = 10
        ' Columns 0 and 2 are left alone. Columns 1, 3, 4 and 5 are emptied and the yellow mark is
        ' removed, so nothing from a previous fill survives.
        For i = 0 To 9
            DataGridView1(1, i).Value = Nothing
            DataGridView1(1, i).Style.BackColor = Color.White
            DataGridView1(3, i).Value = Nothing
            DataGridView1(4, i).Value = Nothing
            DataGridView1(5, i).Value = Nothing
            DataGridView2(1, i).Value = Nothing
            DataGridView2(1, i).Style.BackColor = Color.White
            DataGridView2(3, i).Value = Nothing
            DataGridView2(4, i).Value = Nothing
            DataGridView2(5, i).Value = Nothing
        Next
        'データベースよりデータテーブル
        Try

            ' The missing-file count restarts here so that it reflects only this fill.
            iiErr = 0

            ' A failed open leaves the whole method, so neither grid gets past the ten blank rows
            ' and the current cells are not cleared.
            If pSisetuOpenDB() = False Then Exit Sub

            Dim SQL As String
            'レコードセットオブジェクト
            Dim myRecSet As DAO.Recordset
            Dim MyBaseRecSet As DAO.Recordset
            Dim sFName, sQuery, sFdrPath As String

            ' Selects the kind 1 rows for the current work number and the selected record's tKosh,
            ' tFuzu and tSei1.
            SQL = "SELECT * FROM IMAGE"
            SQL = SQL & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
            SQL = SQL & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
            SQL = SQL & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
            SQL = SQL & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
            SQL = SQL & " AND 種別=1"

            myRecSet = gSisetuDB.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If Not myRecSet.EOF Then
                ' MoveLast is needed because a dynaset's RecordCount counts only rows already
                ' visited; after it, the count is the full total.
                myRecSet.MoveLast()
                lRowMax = myRecSet.RecordCount
                ' The row count is rounded to a multiple of ten and always ends up larger than the
                ' record count, so the row index below never runs past the grid. CInt rounds
                ' halves to even: 7 records give 0.7→1→20 rows, 25 give 2.5→2→30 rows, and 35 give
                ' 3.5→4→50 rows.
                lRowMax = (CInt(lRowMax / 10) + 1) * 10

                myRecSet.MoveFirst()
                ' This is the relative folder of saved drawings: \TEMP\, the work number, tKosh,
                ' then tFuzu and tSei1 joined with the suffix 1. MakeFolder and the view and
                ' delete handlers build the same path with ? turned into _, so all of them must
                ' change together.
                sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "1\"
                sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))

                DataGridView1.RowCount = lRowMax

                i = 0
                Do Until myRecSet.EOF
                    sFName = ConvStr(myRecSet.Fields("ファイル名").Value)
                    ' A missing saved copy does not drop the row. The name is still shown, but the
                    ' cell turns yellow, and ExistCheck later treats that as a reason to refuse
                    ' saving.
                    If Not File.Exists(gsAppFPath & sFdrPath & sFName) Then
                        iiErr = iiErr + 1
                        DataGridView1(1, i).Style.BackColor = Color.FromArgb(255, 255, 0)
                    End If
                    DataGridView1(1, i).Value = sFName
                    ' Column 3 keeps the name as loaded, so pbSet_Click can tell when the user
                    ' replaced it and remove the old saved file.
                    DataGridView1(3, i).Value = sFName

                    ' When gstrZumenTbl holds no table name the status is "0", which leaves the
                    ' row free to be replaced through column 2.
                    If Trim(gstrZumenTbl) = "" Then
                        DataGridView1(5, i).Value = "0"
                    Else
                        '図面一覧取得
                        sQuery = "SELECT * FROM " & gstrZumenTbl
                        ' The lookup matches on the work number, 整理番号１ and file name read from
                        ' this IMAGE row; it does not match on tKosh or tFuzu.
                        sQuery = sQuery & " WHERE 工事番号='" & SqlStr(ConvStr(myRecSet.Fields("工事番号").Value)) & "'"
                        sQuery = sQuery & " AND 整理番号１='" & SqlStr(ConvStr(myRecSet.Fields("整理番号１").Value)) & "'"
                        sQuery = sQuery & " AND ファイル名='" & SqlStr(ConvStr(myRecSet.Fields("ファイル名").Value)) & "'"
                        MyBaseRecSet = gSisetuDB.OpenRecordset(sQuery, DAO.RecordsetTypeEnum.dbOpenDynaset)

                        If MyBaseRecSet.EOF Then
                            DataGridView1(5, i).Value = "0"
                        Else
                            ' The status is "1" when 工事区分Ｃ is "1", "2" for any other value in a
                            ' found row, and "0" when no row matches. The column 2 handlers refuse
                            ' replacement for "1" and "2", and the delete handlers use "2" to
                            ' choose an update over a delete.
                            If ConvStr(MyBaseRecSet.Fields("工事区分Ｃ").Value) = "1" Then
                                DataGridView1(5, i).Value = "1"
                            Else
                                DataGridView1(5, i).Value = "2"
                            End If
                        End If
                        ' Each lookup recordset is closed inside the loop, so only one is open at
                        ' a time.
                        MyBaseRecSet.Close()
                    End If

                    myRecSet.MoveNext()
                    i = i + 1
                Loop
                myRecSet.Close()
            End If

        Catch exc As System.Exception
            MsgBox("画像設定：図面一覧表作成でエラーが発生しました。 " & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

        ' This block opens no connection of its own. It relies on the one opened at the start of
        ' the first block and is the only place that closes it.
        Try

            Dim SQL As String
            'レコードセットオブジェクト
            Dim myRecSet As DAO.Recordset
            Dim MyBaseRecSet As DAO.Recordset
            Dim sFName, sQuery, sFdrPath As String

            SQL = "SELECT * FROM IMAGE"
            SQL = SQL & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
            SQL = SQL & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
            SQL = SQL & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
            SQL = SQL & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
            SQL = SQL & " AND 種別=2"

            myRecSet = gSisetuDB.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If Not myRecSet.EOF Then
                myRecSet.MoveLast()
                lRowMax = myRecSet.RecordCount
                ' Uses the same row rounding as the drawing fill, but with CShort instead of CInt.
                lRowMax = (CShort(lRowMax / 10) + 1) * 10

                myRecSet.MoveFirst()
                ' Photos use the same folder layout with the suffix 2.
                sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "2\"
                sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))
                DataGridView2.RowCount = lRowMax
                i = 0
                Do Until myRecSet.EOF
                    sFName = ConvStr(myRecSet.Fields("ファイル名").Value)
                    If Not File.Exists(gsAppFPath & sFdrPath & sFName) Then
                        iiErr = iiErr + 1
                        DataGridView2(1, i).Style.BackColor = Color.FromArgb(255, 255, 0)
                    End If
                    DataGridView2(1, i).Value = sFName
                    DataGridView2(3, i).Value = sFName

                    If Trim(gstrZumenTbl) = "" Then
                        DataGridView2(5, i).Value = "0"
                    Else
                        sQuery = "SELECT * FROM " & gstrZumenTbl
                        sQuery = sQuery & " WHERE 工事番号='" & SqlStr(ConvStr(myRecSet.Fields("工事番号").Value)) & "'"
                        sQuery = sQuery & " AND 整理番号１='" & SqlStr(ConvStr(myRecSet.Fields("整理番号１").Value)) & "'"
                        sQuery = sQuery & " AND ファイル名='" & SqlStr(ConvStr(myRecSet.Fields("ファイル名").Value)) & "'"
                        MyBaseRecSet = gSisetuDB.OpenRecordset(sQuery, DAO.RecordsetTypeEnum.dbOpenDynaset)

                        If MyBaseRecSet.EOF Then
                            DataGridView2(5, i).Value = "0"
                        Else
                            If ConvStr(MyBaseRecSet.Fields("工事区分Ｃ").Value) = "1" Then
                                DataGridView2(5, i).Value = "1"
                            Else
                                DataGridView2(5, i).Value = "2"
                            End If
                        End If
                        MyBaseRecSet.Close()
                    End If

                    myRecSet.MoveNext()
                    i = i + 1
                Loop
                myRecSet.Close()
            End If

            ' The connection is closed only when the photo fill finishes without an exception.
            Call pSisetuCloseDB()

        Catch exc As System.Exception
            MsgBox("画像設定：写真一覧表作成でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

        ' With no current cell, RowPostPaint draws no frame, so no row looks selected until the
        ' user clicks one.
        DataGridView1.CurrentCell = Nothing
        DataGridView2.CurrentCell = Nothing

    End Sub
	
	
	'********************************************************************************
	'処理概要　：画像設定　ファイル登録
	'********************************************************************************
	Private Sub pbSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbSet.Click
		
		' Saves the staged changes. It refuses while any row is yellow. For each kind with pending
		' picks, it deletes that kind's IMAGE rows for the selection and re-adds one row per
		' non-empty name, copying newly picked files into the folder from MakeFolder. The form
		' closes afterwards even if a step reported an error.
		Dim lRow As Integer
		Dim sNewFn, sOldFn, sSQL, sRetFolder As String
		Dim rcSet As DAO.Recordset
		
        '重複保存ファイルチェック
        '⇒既存の図面ファイル一覧取得の際にチェック
        If ExistCheck() = False Then
            Dim msg As String
            msg = "黄色で表示されているファイルは、" & vbCr & vbCr & _
                  "削除された為、存在しません。" & vbCr & vbCr & _
                  "再度、登録し直して下さい。"
            MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "画像ファイル再登録")
            Exit Sub
        End If

        '初期処理
        If pSisetuOpenDB() = False Then Exit Sub

        Try
            ' Only a kind with staged picks is rewritten. A kind whose rows were only deleted
            ' needs nothing here, because the delete handlers already updated the table.
            If iZmnUpFlg >= 1 Then

                'イメージファイル情報削除（図面）
                sSQL = "DELETE FROM IMAGE"
                sSQL = sSQL & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                sSQL = sSQL & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                sSQL = sSQL & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                sSQL = sSQL & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                sSQL = sSQL & " AND 種別=1"
                ' Deleting every kind 1 row first and then re-adding from the grid makes the grid
                ' the full record of this kind, so a row emptied in the grid is not re-added.
                gSisetuDB.Execute(sSQL)

                '図面フォルダ作成
                sRetFolder = MakeFolder("1")

                ' The whole table is opened only so that rows can be appended with AddNew and
                ' Update.
                sSQL = "SELECT * FROM IMAGE"
                rcSet = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

                ' Unchanged rows loaded from the database are re-added too, since the delete above
                ' removed them. They have no column 4 path, so their saved file is left as it is.
                For lRow = 0 To DataGridView1.RowCount - 1
                    If DataGridView1(1, lRow).Value IsNot Nothing AndAlso _
                       ConvStr(DataGridView1(1, lRow).Value).Length > 0 Then
                        sNewFn = ConvStr(DataGridView1(1, lRow).Value)
                        'イメージファイル情報の登録
                        rcSet.AddNew()
                        rcSet.Fields("工事番号").Value = gsKoji_no(0)
                        rcSet.Fields("工種番号").Value = gtImgSel.tKosh
                        rcSet.Fields("附図対応番号").Value = gtImgSel.tFuzu
                        rcSet.Fields("整理番号１").Value = gtImgSel.tSei1
                        rcSet.Fields("種別").Value = 1 '図面
                        rcSet.Fields("ファイル名").Value = ConvStr(DataGridView1(1, lRow).Value)
                        rcSet.Update()

                        If (DataGridView1(3, lRow).Value IsNot Nothing) AndAlso _
                           ConvStr(DataGridView1(3, lRow).Value).Length > 0 Then
                            '更新する場合、元ファイルの削除
                            sOldFn = ConvStr(DataGridView1(3, lRow).Value)
                            ' The old saved file is removed only when the name changed; for
                            ' example column 3 A.JPG and column 1 B.JPG. When the names match, the
                            ' copy below overwrites the file instead.
                            If sNewFn <> sOldFn Then
                                If File.Exists(sRetFolder & "\" & sOldFn) = True Then
                                    File.Delete(sRetFolder & "\" & sOldFn)
                                End If
                            End If
                        End If

                        'ファイルコピー（上書き保存する）
                        If (DataGridView1(4, lRow).Value IsNot Nothing) AndAlso _
                           ConvStr(DataGridView1(4, lRow).Value).Length > 0 Then

                            Try
                                ' The third argument allows overwriting. Each copy failure is
                                ' reported and the loop goes on, so the other rows are still
                                ' saved.
                                File.Copy(ConvStr(DataGridView1(4, lRow).Value), _
                                          sRetFolder & "\" & sNewFn, True)
                            Catch exErr As UnauthorizedAccessException
                                MsgBox("図面ファイルコピーで上書き失敗しました。 (" & exErr.Message & ")", MsgBoxStyle.Critical)
                            Catch exc As System.Exception
                                MsgBox("図面ファイルコピーでエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
                            End Try

                        End If

                    End If
                Next lRow

                rcSet.Close()

            End If
        Catch exc As System.Exception
            ' An error here skips the remaining drawing rows, but the photo block below still
            ' runs.
            MsgBox("画像設定：図面ファイル登録でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

        Try
            ' The photo save mirrors the drawing save, using kind 2, DataGridView2 and the folder
            ' with the suffix 2.
            If iSsnUpFlg >= 1 Then

                'イメージファイル情報削除（写真）
                sSQL = "DELETE FROM IMAGE"
                sSQL = sSQL & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                sSQL = sSQL & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                sSQL = sSQL & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                sSQL = sSQL & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                sSQL = sSQL & " AND 種別=2"
                gSisetuDB.Execute(sSQL)

                '写真フォルダ作成
                sRetFolder = MakeFolder("2")

                sSQL = "SELECT * FROM IMAGE"
                rcSet = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)


                For lRow = 0 To DataGridView2.RowCount - 1
                    If DataGridView2(1, lRow).Value IsNot Nothing AndAlso _
                          ConvStr(DataGridView2(1, lRow).Value).Length > 0 Then
                        sNewFn = ConvStr(DataGridView2(1, lRow).Value)
                        'イメージファイル情報の登録
                        rcSet.AddNew()
                        rcSet.Fields("工事番号").Value = gsKoji_no(0)
                        rcSet.Fields("工種番号").Value = gtImgSel.tKosh
                        rcSet.Fields("附図対応番号").Value = gtImgSel.tFuzu
                        rcSet.Fields("整理番号１").Value = gtImgSel.tSei1
                        rcSet.Fields("種別").Value = 2 '写真
                        rcSet.Fields("ファイル名").Value = ConvStr(DataGridView2(1, lRow).Value)
                        rcSet.Update()

                        If DataGridView2(3, lRow).Value IsNot Nothing AndAlso _
                           ConvStr(DataGridView2(3, lRow).Value).Length > 0 Then
                            '更新する場合、元ファイルの削除
                            sOldFn = ConvStr(DataGridView2(3, lRow).Value)
                            If sNewFn <> sOldFn Then
                                If File.Exists(sRetFolder & "\" & sOldFn) = True Then
                                    File.Delete(sRetFolder & "\" & sOldFn)
                                End If
                            End If
                        End If

                        'ファイルコピー（上書き保存する）
                        If DataGridView2(4, lRow).Value IsNot Nothing AndAlso _
                           ConvStr(DataGridView2(4, lRow).Value).Length > 0 Then
                            Try
                                File.Copy(ConvStr(DataGridView2(4, lRow).Value), _
                                          sRetFolder & "\" & sNewFn, True)
                            Catch exErr As UnauthorizedAccessException
                                MsgBox("図面ファイルコピーで上書き失敗しました。 (" & exErr.Message & ")", MsgBoxStyle.Critical)
                            Catch exc As System.Exception
                                MsgBox("図面ファイルコピーでエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
                            End Try
                        End If
                    End If
                Next lRow


                rcSet.Close()

            End If
        Catch exc As System.Exception
            MsgBox("画像設定：写真ファイル登録でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

        ' The connection opened before the drawing block is closed once here, after both kinds.
        Call pSisetuCloseDB()

        ' The form closes whatever messages were shown above, so every save attempt returns the
        ' user to the calling form.
        Me.Close()

    End Sub

    '********************************************************************************
    '処理概要　：重複保存ファイルチェック
    '********************************************************************************
    Public Function ExistCheck() As Boolean

        ' Returns False at the first yellow cell in either grid. The colour is compared with the
        ' same FromArgb value that SetSpread uses; a named Color.Yellow would not compare equal,
        ' because Color equality also checks known-colour state. Yellow is cleared only when a new
        ' file is picked for the row or the row is deleted.
        Dim RowCount As Integer
        For RowCount = 0 To DataGridView1.RowCount - 1
            If DataGridView1(1, RowCount).Style.BackColor = Color.FromArgb(255, 255, 0) Then
                Return False
            End If
        Next

        For RowCount = 0 To DataGridView2.RowCount - 1
            If DataGridView2(1, RowCount).Style.BackColor = Color.FromArgb(255, 255, 0) Then
                Return False

            End If
        Next

        Return True
    End Function


    '********************************************************************************
    '処理概要　：画像ファイル保存用フォルダ設定
    '********************************************************************************
    Private Function MakeFolder(ByVal sKind As String) As String

        ' The function returns Nothing when any step below throws, after showing the message.
        MakeFolder = Nothing

        Try
            '■TEMP
            Dim retFolder As String = gsAppFPath & "\TEMP"
            If IO.Directory.Exists(retFolder) = False Then
                System.IO.Directory.CreateDirectory(retFolder)
            End If
            '■工事番号
            retFolder = retFolder & "\" & gsKoji_no(0)
            If IO.Directory.Exists(retFolder) = False Then
                System.IO.Directory.CreateDirectory(retFolder)
            End If
            '■工種番号
            retFolder = retFolder & "\" & gtImgSel.tKosh
            If IO.Directory.Exists(retFolder) = False Then
                System.IO.Directory.CreateDirectory(retFolder)
            End If
            '■附図対応番号　＆　整理番号
            retFolder = retFolder & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & sKind
            ' ? is turned into _ over the whole path before the last level is created. SetSpread
            ' and the handlers apply the same replacement, so all of them name the same folder.
            retFolder = ConvStr(Replace(retFolder, "?", "_"))
            If IO.Directory.Exists(retFolder) = False Then
                System.IO.Directory.CreateDirectory(retFolder)
            End If

            MakeFolder = retFolder

        Catch exc As System.Exception
            MsgBox("画像設定：画像ファイル保存フォルダ作成でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Function


    '********************************************************************************
    '処理概要　：画像設定　写真追加ボタン押下
    '********************************************************************************
    Private Sub pbSyasinAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbSyasinAdd.Click
        ' Both delete buttons are disabled because the current cell may no longer be the row they
        ' were enabled for. Ten blank rows are then added for new picks.
        pbZumenDel.Enabled = False
        pbSyasinDel.Enabled = False
        DataGridView2.RowCount += 10
    End Sub


    '********************************************************************************
    '処理概要　：画像設定　写真削除ボタン押下
    '********************************************************************************
    Private Sub pbSyasinDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbSyasinDel.Click

        Dim sFdrPath, sFilePath, sSql, sFname As String

        Try
            ' Relies on a current cell in DataGridView2, which a click on column 1 sets before
            ' this button is enabled. An empty name ends the handler with nothing done.
            If DataGridView2(1, DataGridView2.CurrentCell.RowIndex).Value Is Nothing OrElse _
               ConvStr(DataGridView2(1, DataGridView2.CurrentCell.RowIndex).Value).Length < 1 Then
                Return
            End If
            sFname = ConvStr(DataGridView2(1, DataGridView2.CurrentCell.RowIndex).Value)
            If MsgBox("'" & sFname & "'の図面情報を" & vbCr & vbCr & "削除してもよろしいですか。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "図面情報削除") = MsgBoxResult.Yes Then
                'グリッドデータの削除
                DataGridView2(1, DataGridView2.CurrentCell.RowIndex).Value = ""
                ' Clearing the name, the yellow mark and the two path columns means a later
                ' pbSet_Click will not re-add this row.
                DataGridView2(1, DataGridView2.CurrentCell.RowIndex).Style.BackColor = Color.White
                DataGridView2(3, DataGridView2.CurrentCell.RowIndex).Value = ""
                DataGridView2(4, DataGridView2.CurrentCell.RowIndex).Value = ""

                ' 初期処理
                If pSisetuOpenDB() = False Then Exit Sub

                'イメージファイル情報削除（写真）
                sSql = "DELETE FROM IMAGE"
                ' The IMAGE row for this one file name and kind 2 is removed immediately, not
                ' deferred to pbSet_Click.
                sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                sSql = sSql & " AND 種別=2"
                sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                gSisetuDB.Execute(sSql)

                '図面一覧情報の削除
                If gblnDaichouFlg = True Then
                    ' This runs only when gblnDaichouFlg is set and the row has a status. Status
                    ' "2" marks the matching list rows with code 3 and 撤去 instead of deleting
                    ' them; any other status, including "0", deletes them.
                    If Not DataGridView2(5, DataGridView2.CurrentCell.RowIndex).Value Is Nothing AndAlso _
                       ConvStr(DataGridView2(5, DataGridView2.CurrentCell.RowIndex).Value).Length > 0 Then
                        If ConvStr(DataGridView2(5, DataGridView2.CurrentCell.RowIndex).Value) = "2" Then
                            '新設の場合（⇒撤去へ更新）
                            sSql = "UPDATE " & gstrZumenTbl & " SET"
                            sSql = sSql & " 工事区分Ｃ='3',"
                            sSql = sSql & " 工事区分='撤去'"
                            sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                            sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                            sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                            sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                            '図面種別Ｃ'435（写真データ）
                            sSql = sSql & " AND 図面種別Ｃ='435'"
                            sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                            gSisetuDB.Execute(sSql)
                        Else
                            '既設の場合
                            sSql = "DELETE FROM " & gstrZumenTbl
                            sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                            sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                            sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                            sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                            '図面種別Ｃ'435（写真データ）
                            sSql = sSql & " AND 図面種別Ｃ='435'"
                            sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                            gSisetuDB.Execute(sSql)
                        End If
                        ' The status is cleared, so the column 2 handler no longer protects this
                        ' row.
                        DataGridView2(5, DataGridView2.CurrentCell.RowIndex).Value = ""
                    End If
                End If

                '■保存先の写真ファイルが存在している場合、写真ファイルの削除
                sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "2\"
                ' This is the same folder the photo fill uses; the saved copy is removed if
                ' present.
                sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))
                sFilePath = gsAppFPath & sFdrPath & sFname
                If File.Exists(sFilePath) = True Then
                    File.Delete(sFilePath)
                End If

                Call pSisetuCloseDB()
            Else
                '何もしない
                Return
            End If

            ' Reached only after a confirmed deletion. The button is disabled again because the
            ' selected row is now empty.
            pbSyasinDel.Enabled = False

        Catch exc As System.Exception
            MsgBox("画像設定：写真削除でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub


    '********************************************************************************
    '処理概要　：画像設定　図面追加ボタン押下
    '********************************************************************************
    Private Sub pbZumenAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbZumenAdd.Click
        pbZumenDel.Enabled = False
        pbSyasinDel.Enabled = False
        ' Same as the photo add button, but for the drawing grid.
        DataGridView1.RowCount += 10

    End Sub


    '********************************************************************************
    '処理概要　：画像設定　図面削除ボタン押下
    '********************************************************************************
    Private Sub pbZumenDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbZumenDel.Click

        Dim sFdrPath, sFilePath, sSql, sFname As String

        Try

            ' Mirrors pbSyasinDel_Click for kind 1, with the same grid clearing, immediate IMAGE
            ' delete and saved-file removal.
            If DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value Is Nothing OrElse _
               ConvStr(DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value).Length < 1 Then
                Return
            End If
            sFname = ConvStr(DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value)

            If MsgBox("'" & sFname & "'の図面情報を" & vbCr & vbCr & "削除してもよろしいですか。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "図面情報削除") = MsgBoxResult.Yes Then
                'グリッドデータの削除 
                DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value = ""
                DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Style.BackColor = Color.White
                DataGridView1(3, DataGridView1.CurrentCell.RowIndex).Value = ""
                DataGridView1(4, DataGridView1.CurrentCell.RowIndex).Value = ""

                ' 初期処理
                If pSisetuOpenDB() = False Then Exit Sub

                'イメージファイル情報削除（図面）
                sSql = "DELETE FROM IMAGE"
                sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                sSql = sSql & " AND 種別=1"
                sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                gSisetuDB.Execute(sSql)

                '図面一覧情報の削除
                If gblnDaichouFlg = True Then
                    If Not DataGridView1(5, DataGridView1.CurrentCell.RowIndex).Value Is Nothing AndAlso _
                       ConvStr(DataGridView1(5, DataGridView1.CurrentCell.RowIndex).Value).Length > 0 Then
                        If ConvStr(DataGridView1(5, DataGridView1.CurrentCell.RowIndex).Value) = "2" Then
                            '新設の場合（⇒撤去へ更新）
                            sSql = "UPDATE " & gstrZumenTbl & " SET"
                            sSql = sSql & " 工事区分Ｃ='3',"
                            sSql = sSql & " 工事区分='撤去'"
                            sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                            sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                            sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                            sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                            '図面種別Ｃ'435（写真データ）
                            sSql = sSql & " AND 図面種別Ｃ<>'435'"
                            sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                            gSisetuDB.Execute(sSql)
                        Else
                            '既設の場合
                            sSql = "DELETE FROM " & gstrZumenTbl
                            sSql = sSql & " WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
                            sSql = sSql & " AND 工種番号='" & SqlStr(gtImgSel.tKosh) & "'"
                            sSql = sSql & " AND 附図対応番号='" & SqlStr(gtImgSel.tFuzu) & "'"
                            sSql = sSql & " AND 整理番号１='" & SqlStr(gtImgSel.tSei1) & "'"
                            '図面種別Ｃ'435（写真データ）
                            sSql = sSql & " AND 図面種別Ｃ<>'435'"
                            sSql = sSql & " AND ファイル名='" & SqlStr(sFname) & "'"
                            gSisetuDB.Execute(sSql)
                        End If
                        DataGridView1(5, DataGridView1.CurrentCell.RowIndex).Value = ""
                    End If
                End If

                '■保存先の図面ファイルが存在している場合、図面ファイルの削除
                sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "1\"
                ' Drawing folder with the suffix 1, as built in SetSpread.
                sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))
                sFilePath = gsAppFPath & sFdrPath & sFname
                If File.Exists(sFilePath) = True Then
                    File.Delete(sFilePath)
                End If

                Call pSisetuCloseDB()

            Else
                '何もしない
                Return
            End If

            pbZumenDel.Enabled = False

        Catch exc As System.Exception
            MsgBox("画像設定：図面削除でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub

    '********************************************************************************
    '処理概要　：画像設定　Loadイベント終了後
    '********************************************************************************
    Private Sub frmImageSet_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires once, after Load has finished, so iiErr already holds the count from the
        ' first SetSpread. Later reloads from the thumbnail button do not show this message again.
        If iiErr <> 0 Then
            Dim msg As String
            msg = "黄色で表示されているファイルは、" & vbCr & vbCr & _
                  "削除された為、存在しません。" & vbCr & vbCr & _
                  "再度、登録し直して下さい。"
            MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "画像ファイル再登録")
        End If
    End Sub

    '********************************************************************************
    '処理概要　：画像設定　一覧表　セルクリックイベント設定
    '********************************************************************************

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Reacts only to the name column of data rows. The other grid's delete button is switched
        ' off so that only one delete button is active, and this grid's button follows whether the
        ' name is empty.
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then

            pbSyasinDel.Enabled = False
            If (DataGridView1(e.ColumnIndex, e.RowIndex).Value IsNot Nothing) AndAlso _
               ConvStr(DataGridView1(e.ColumnIndex, e.RowIndex).Value).Length > 0 Then
                pbZumenDel.Enabled = True
            Else
                pbZumenDel.Enabled = False
            End If

        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Dim buf, fname, fname2, fname3, sFdrPath As String
        Dim openFileDialog As OpenFileDialog

        Try
            If e.ColumnIndex = 0 Then
                '①図面表示アイコンの押下時の処理　カラムインデックス[0]
                pbSyasinDel.Enabled = False
                ' Column 0 views the file. A newly picked source path in column 4 takes precedence
                ' over the saved copy under TEMP, and nothing opens when the chosen file is not on
                ' disk.
                If DataGridView1(1, e.RowIndex).Value IsNot Nothing OrElse _
                   DataGridView1(4, e.RowIndex).Value IsNot Nothing Then

                    fname2 = ConvStr(DataGridView1(1, e.RowIndex).Value)
                    If DataGridView1(4, e.RowIndex).Value IsNot Nothing Then
                        fname3 = ConvStr(DataGridView1(4, e.RowIndex).Value)
                    Else
                        fname3 = ""
                    End If
                    If fname3 <> "" Then
                        fname = fname3
                    Else
                        If fname2 <> "" Then
                            '保存先の図面ファイルが存在している場合
                            sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "1\"
                            sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))
                            fname = gsAppFPath & sFdrPath & fname2
                        Else
                            Return
                        End If
                    End If
                    If File.Exists(fname) Then
                        ' Opens the file in its associated program through the shell verb Open; 1
                        ' is the normal-window show flag.
                        Call WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", fname, "", "", 1)
                    End If
                End If
            ElseIf e.ColumnIndex = 2 Then
                '④図面読込アイコンの押下時の処理　カラムインデックス[2]
                If DataGridView1(5, e.RowIndex).Value IsNot Nothing Then
                    ' Column 2 picks a replacement file. It is refused for status "1" or "2"; an
                    ' empty or "0" status lets the dialog open.
                    buf = ConvStr(DataGridView1(5, e.RowIndex).Value)
                    '合成済み写真（撮影日の情報有り）の場合
                    If buf = "1" Then
                        MsgBox("合成済みのイメージファイルを変更することはできません!", MsgBoxStyle.Exclamation, "イメージ図面情報")
                        Return
                    End If
                    If buf = "2" Then
                        MsgBox("取り込まれた既存のイメージファイルを変更することはできません!", MsgBoxStyle.Exclamation, "イメージ図面情報")
                        Return
                    End If
                End If
                openFileDialog = New OpenFileDialog()
                ' Drawings accept JPG, P21 or TIF files; photos accept only JPG.
                openFileDialog.Filter = "JPEG,SXFファイル(*.JPG,*.P21)|*.JPG;*.P21|TIFFファイル(*.TIF)|*.TIF"
                openFileDialog.Title = "ファイルを開く"
                openFileDialog.RestoreDirectory = True
                If openFileDialog.ShowDialog() = DialogResult.OK Then
                    ' The counter is raised before setZumen, which lowers it again when the name
                    ' is already in use.
                    iZmnUpFlg = iZmnUpFlg + 1
                    '図面ファイル書き込み
                    setZumen(openFileDialog.FileName, e.RowIndex)
                    ' Clearing the current cell removes the row frame, and the delete button is
                    ' disabled because the row's content just changed.
                    DataGridView1.CurrentCell = Nothing
                    pbZumenDel.Enabled = False
                End If
            End If
        Catch exc As System.Exception
                MsgBox("画像設定：図面一覧表作成でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub

    '********************************************************************************
    '処理概要　：画像設定　画像ファイル読込(図面）
    '********************************************************************************
    Private Sub setZumen(ByVal filename As String, ByVal rno As Integer)

        Dim findFlg As Boolean
        Try
            Dim i, j As Integer
            Dim filePath, sFileName, sMsg, sSql As String
            Dim rcSet2 As DAO.Recordset

            filePath = filename
            ' Only the file name is kept. The full path stays in filePath for the copy at save
            ' time.
            sFileName = Path.GetFileName(filePath)

            i = 0
            ' Names are stored in upper case. The check allows at most 12 characters and accepts
            ' only A-Z, 0-9 and _ in all but the last four, which are taken as the dot and
            ' extension. PLAN_01.JPG passes, AB-1.JPG fails at the -, and LONGNAME01.JPG fails
            ' with 14 characters.
            sFileName = UCase(sFileName)
            If Len(sFileName) > 12 Then
                i = -1
            Else
                For j = 1 To Len(sFileName) - 4
                    If InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_", Mid(sFileName, j, 1)) = 0 Then
                        i = -1
                        Exit For
                    End If
                Next j
            End If

            If i <> 0 Then
                MsgBox("指定したファイルのファイル名が半角英数字で８文字以内＋拡張子３文字以内の形式となっていません。" & vbCrLf & "ファイル名を修正し再度、行ってください。", MsgBoxStyle.Exclamation, "ファイル名エラー")
                Exit Sub
            End If

            Dim sRetFolder As String = "\TEMP\" & gsKoji_no(0) & "\" & _
                                        gtImgSel.tKosh & "\" & _
                                        gtImgSel.tFuzu & _
                                        gtImgSel.tSei1 & "1\"
            sRetFolder = ConvStr(Replace(sRetFolder, "?", "_"))
            sMsg = "既に登録されているファイルです。" & vbCr & vbCr & "ファイルを確認して、" & vbCr & vbCr & "再度、登録し直して下さい。"

            ' 初期処理
            If pSisetuOpenDB() = False Then Exit Sub

            ' Looks for the same name among this record's IMAGE rows of any kind except 3, so a
            ' drawing cannot reuse a name already held by a photo of the record, or the reverse.
            sSql = "SELECT [ファイル名] FROM [IMAGE]"
            sSql = sSql & " WHERE [工事番号]='" & SqlStr(gsKoji_no(0)) & "'"
            sSql = sSql & " AND [工種番号]='" & SqlStr(gtImgSel.tKosh) & "'"
            sSql = sSql & " AND [附図対応番号]='" & SqlStr(gtImgSel.tFuzu) & "'"
            sSql = sSql & " AND [整理番号１]='" & SqlStr(gtImgSel.tSei1) & "'"
            sSql = sSql & " AND [種別]<>3"
            sSql = sSql & " AND [ファイル名]='" & SqlStr(sFileName) & "'"
            rcSet2 = gSisetuDB.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If rcSet2.EOF = True Then
                findFlg = False
            Else
                findFlg = True
            End If
            rcSet2.Close()
            ' The connection is closed before the grid scan, which needs no database.
            Call pSisetuCloseDB()

            If findFlg = True Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
                iZmnUpFlg = iZmnUpFlg - 1
                Exit Sub
            End If

            ' Then scans this grid's names, including row rno itself, so re-picking the name
            ' already in that row is also refused. The comparison is case-sensitive against names
            ' as they are held in the grid.
            For i = 0 To DataGridView1.RowCount - 1
                If DataGridView1(1, i).Value IsNot Nothing AndAlso _
                    sFileName = ConvStr(DataGridView1(1, i).Value) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
                    iZmnUpFlg = iZmnUpFlg - 1
                    Exit Sub
                End If
            Next i

            ' Only now is the pick staged. The source path goes to column 4 for the copy at save
            ' time and the upper-cased name to column 1, and the yellow mark is cleared so
            ' ExistCheck no longer blocks on this row. Column 3 keeps the name loaded for the row.
            DataGridView1(4, rno).Value = filePath
            DataGridView1(1, rno).Value = sFileName
            DataGridView1(1, rno).Style.BackColor = Color.White
            Return

        Catch exc As System.Exception
            MsgBox("画像設定：図面ファイル読込でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then

            ' Same as DataGridView1_CellClick, with the roles of the two delete buttons swapped.
            pbZumenDel.Enabled = False
            If (DataGridView2(e.ColumnIndex, e.RowIndex).Value IsNot Nothing) AndAlso _
               ConvStr(DataGridView2(e.ColumnIndex, e.RowIndex).Value).Length > 0 Then
                pbSyasinDel.Enabled = True
            Else
                pbSyasinDel.Enabled = False
            End If

        End If
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        Dim buf, fname, fname2, fname3, sFdrPath As String
        Dim openFileDialog As OpenFileDialog

        Try
            If e.ColumnIndex = 0 Then
                '①写真表示アイコンの押下時の処理　カラムインデックス[0]
                pbSyasinDel.Enabled = False
                ' Photo viewing follows the drawing handler, but uses the saved copy in the folder
                ' with the suffix 2.
                If DataGridView2(1, e.RowIndex).Value IsNot Nothing OrElse _
                   DataGridView2(4, e.RowIndex).Value IsNot Nothing Then

                    fname2 = ConvStr(DataGridView2(1, e.RowIndex).Value)
                    If DataGridView2(4, e.RowIndex).Value IsNot Nothing Then
                        fname3 = ConvStr(DataGridView2(4, e.RowIndex).Value)
                    Else
                        fname3 = ""
                    End If
                    If fname3 <> "" Then
                        fname = fname3
                    Else
                        If fname2 <> "" Then
                            '保存先の写真ファイルが存在している場合
                            sFdrPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & "2\"
                            sFdrPath = ConvStr(Replace(sFdrPath, "?", "_"))
                            fname = gsAppFPath & sFdrPath & fname2
                        Else
                            Return
                        End If
                    End If
                    If File.Exists(fname) = True Then
                        Call WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", fname, "", "", 1)
                    End If
                End If
            ElseIf e.ColumnIndex = 2 Then
                '④写真読込アイコンの押下時の処理　カラムインデックス[2]
                If DataGridView2(5, e.RowIndex).Value IsNot Nothing Then
                    buf = ConvStr(DataGridView2(5, e.RowIndex).Value)
                    '合成済み写真（撮影日の情報有り）の場合
                    If buf = "1" Then
                        MsgBox("合成済みのイメージファイルを変更することはできません!", MsgBoxStyle.Exclamation, "イメージ写真情報")
                        Return
                    End If
                    If buf = "2" Then
                        MsgBox("取り込まれた既存のイメージファイルを変更することはできません!", MsgBoxStyle.Exclamation, "イメージ写真情報")
                        Return
                    End If
                End If
                openFileDialog = New OpenFileDialog()
                openFileDialog.Filter = "JPEGファイル(*.JPG)|*.JPG"
                openFileDialog.Title = "ファイルを開く"
                openFileDialog.RestoreDirectory = True
                If openFileDialog.ShowDialog() = DialogResult.OK Then
                    ' Raised before setSyasin, which lowers it again when the name is already in
                    ' use.
                    iSsnUpFlg = iSsnUpFlg + 1
                    '写真ファイル書き込み
                    setSyasin(openFileDialog.FileName, e.RowIndex)
                    DataGridView2.CurrentCell = Nothing
                    pbSyasinDel.Enabled = False
                End If
            End If
        Catch exc As System.Exception
            MsgBox("画像設定：図面一覧表作成でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub


    '********************************************************************************
    '処理概要　：画像設定　画像ファイル読込(写真）
    '********************************************************************************
    Private Sub setSyasin(ByVal filename As String, ByVal rno As Integer)

        Dim findFlg As Boolean
        Try
            Dim i, j As Integer
            Dim filePath, sFileName, sMsg, sSql As String
            Dim rcSet As DAO.Recordset

            filePath = filename
            sFileName = Path.GetFileName(filePath)

            i = 0
            sFileName = UCase(sFileName)
            ' Same name rule as setZumen: upper case, at most 12 characters, and only A-Z, 0-9 or
            ' _ before the last four.
            If Len(sFileName) > 12 Then
                i = -1
            Else
                For j = 1 To Len(sFileName) - 4
                    If InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_", Mid(sFileName, j, 1)) = 0 Then
                        i = -1
                        Exit For
                    End If
                Next j
            End If

            If i <> 0 Then
                MsgBox("指定したファイルのファイル名が、半角英数８文字＋「拡張子」を超えています。" & vbCrLf & "半角英数８文字＋「拡張子」に収まるファイル名としてください。", MsgBoxStyle.Exclamation, "画像ファイル名エラー")
                Exit Sub
            End If

            '保存先フォルダ
            Dim sRetFolder As String = "\TEMP\" & gsKoji_no(0) & "\" & _
                                        gtImgSel.tKosh & "\" & _
                                        gtImgSel.tFuzu & _
                                        gtImgSel.tSei1 & "2\"
            sRetFolder = ConvStr(Replace(sRetFolder, "?", "_"))

            sMsg = "既に登録されているファイルです。" & vbCr & vbCr & "ファイルを確認して、" & vbCr & vbCr & "再度、登録し直して下さい。"

            ' 初期処理
            If pSisetuOpenDB() = False Then Exit Sub

            ' Same duplicate lookup as setZumen, over every kind except 3.
            sSql = "SELECT [ファイル名] FROM [IMAGE]"
            sSql = sSql & " WHERE [工事番号]='" & SqlStr(gsKoji_no(0)) & "'"
            sSql = sSql & " AND [工種番号]='" & SqlStr(gtImgSel.tKosh) & "'"
            sSql = sSql & " AND [附図対応番号]='" & SqlStr(gtImgSel.tFuzu) & "'"
            sSql = sSql & " AND [整理番号１]='" & SqlStr(gtImgSel.tSei1) & "'"
            sSql = sSql & " AND [種別]<>3"
            sSql = sSql & " AND [ファイル名]='" & SqlStr(sFileName) & "'"
            rcSet = gSisetuDB.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If rcSet.EOF = True Then
                findFlg = False
            Else
                findFlg = True
            End If
            rcSet.Close()
            Call pSisetuCloseDB()

            If findFlg = True Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
                iSsnUpFlg = iSsnUpFlg - 1
                Exit Sub
            End If

            ' Only DataGridView2 is scanned here, including row rno.
            For i = 0 To DataGridView2.RowCount - 1
                If DataGridView2(1, i).Value IsNot Nothing AndAlso _
                    sFileName = ConvStr(DataGridView2(1, i).Value) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
                    iSsnUpFlg = iSsnUpFlg - 1
                    Exit Sub
                End If
            Next i
            ' Stages the pick in DataGridView2 the same way setZumen does in DataGridView1.
            DataGridView2(4, rno).Value = filePath
            DataGridView2(1, rno).Value = sFileName
            DataGridView2(1, rno).Style.BackColor = Color.White
            Return

        Catch exc As System.Exception
            MsgBox("画像設定：写真ファイル読込でエラーが発生しました。 (" & exc.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub pbThumb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbThumb1.Click, pbThumb2.Click

        ' One handler serves both buttons; the button name sets giGazouMode to 1 for drawings or 2
        ' for photos.
        If DirectCast(sender, Button).Name = "pbThumb1" Then
            '図面のサムネイル登録
            giGazouMode = 1
        Else
            '写真のサムネイル登録
            giGazouMode = 2
        End If

        '次の画面に移る前に、登録確認
        If iZmnUpFlg >= 1 Or iSsnUpFlg >= 1 Then
            ' Continuing loses staged picks, because the grids are reloaded from the database once
            ' the next form closes. No keeps the user on this form.
            If MsgBox("設定されたの画像情報があります。" & vbCr & vbCr & _
                      "登録せずに戻りますか。", _
                        vbYesNo + vbQuestion, "未登録確認") = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If

        ' The form is hidden, not closed, so it keeps its state while the next form runs modally.
        Me.Hide()

        ' gblnImageFlg, set in Load from the INI file, chooses between frmImageMount and
        ' frmImageThumb; only frmImageMount is disposed afterwards.
        If gblnImageFlg Then
            frmImageMount.ShowDialog()
            frmImageMount.Dispose()
        Else
            frmImageThumb.ShowDialog()
        End If
        ' The lists are reloaded because either form may have changed the saved images.
        SetSpread()

        ' The form reappears with the reloaded grids; iiErr is recounted, but no missing-file
        ' message is shown.
        Me.Show()

    End Sub
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView2.RowPostPaint, DataGridView1.RowPostPaint
        ' Draws a 2-pixel black frame around the current row of either grid after the row is
        ' painted. x starts after the row header, and x2 is x plus all visible column widths minus
        ' the horizontal scroll. For example, header 41, columns 500 and scroll 0 give lines from
        ' 41 to 541.
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        '行ヘッダくう記号でない場合
        If 0 <= e.RowIndex Then
            'タイトルのPaintイベントならば、「e.ColumnIndex」に
            '列の範囲外を表すと思われる「-1」が入る
            '行の中でCurrentCellと等しい行ならば、色付き線を描く
            If dgv.CurrentCellAddress.Y = e.RowIndex Then
                Dim bs As New Pen(Color.Black, 2)
                '行の描画先rectangle
                Dim rect As Rectangle = e.RowBounds
                Dim x As Integer = IIf(dgv.RowHeadersVisible, dgv.RowHeadersWidth, 0)
                Dim y As Integer = rect.Top + 1
                Dim x2 As Integer = x + dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - dgv.HorizontalScrollingOffset
                'Topから1pixel下を指定しないと、上側の線が見えない 
                e.Graphics.DrawLine(bs, x, y, x2, y)
                e.Graphics.DrawLine(bs, x, y, x, y + rect.Height - 1)
                e.Graphics.DrawLine(bs, x2, y, x2, y + rect.Height - 1)
                '線の太さによっては下側の線が見えない時があるので、Bottomから1pixel上に図を描くこととする
                y = rect.Top + e.RowBounds.Height - 1
                e.Graphics.DrawLine(bs, x, y, x2, y)
                ' The pen is created on every paint call and disposed here, so its GDI resources
                ' are not held between paints.
                bs.Dispose()
            End If
        End If
    End Sub

End Class
