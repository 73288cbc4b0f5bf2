' Lists the work kinds registered in the koshu table for the current project and lets the user
' tick them in DataGridView1. It then runs a data check over the ticked kinds and writes the logs
' to a chosen folder. On load and after each run, pKoshuList calls pKoshuMake to rebuild the
' project's koshu rows from the hyo table, keeping earlier check results, and then fills the grid
' and the PstrOya/PstrKo arrays row by row. pbRun_Click collects the ticked rows through
' pShisetuSet, prepares the log files and gtypeDataChk, runs ChkDaicho or ChkDataCheck, and
' records the results with pUpdateKoshu. Each of these steps opens and closes the databases
' itself.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmDataCheckDisp
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Filled by pShisetuSet from grid column 4, one entry per ticked row, in grid order. It runs
	''' parallel to msKousyuNm and gtypeDataChk.
	''' </summary>
	Private msHyoNo() As String 'チェックする工種の表番号
	''' <summary>
	''' Filled from grid column 3 at the same index as msHyoNo.
	''' </summary>
	Private msKousyuNm() As String '工種(テーブル)名
	Private miSelectCnt As Short 'チェック済みレコード数カウンタ
	Private miOut_Path As String '出力先パス

	''' <summary>
	''' Indexed by grid row and rebuilt by pKoshuList in the same order as the grid.
	''' DataGridView1_CellClick reads it, so it must stay aligned with the rows.
	''' </summary>
	Private PstrOya() As String 		'親ＤＢ表名
	''' <summary>
	''' Indexed by grid row like PstrOya. An empty string means the row has no child table.
	''' </summary>
	Private PstrKo() As String 		'子ＤＢ表名
	
	
	'========================================================================================
	' 機能      : "cbHelp"イベント発生と等価に設定する処理
	' 返り値    :  なし
	'========================================================================================

    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        ' Sends an F1 keystroke so that the help opens through the KeyDown handler below rather
        ' than through a second copy of the help call.
        SendKeys.Send("{F1}")
    End Sub

    '========================================================================================
    ' 機能      : F1ヘルプキーに処理を追加する
    ' 返り値    :  なし
    '========================================================================================

    Private Sub frmDataCheckDisp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1
                ' Opens the compiled help file from the application folder at a fixed topic id.
                System.Windows.Forms.Help.ShowHelp(New System.Windows.Forms.Control(), My.Application.Info.DirectoryPath & "\OPHelp_C.chm", System.Windows.Forms.HelpNavigator.TopicId, "12301")
        End Select
    End Sub

    '========================================================================================
    ' 機能      : フォームロード時の処理
    ' 返り値    :  なし
    '========================================================================================

    Private Sub frmDataCheckDisp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Used only to read the last output folder, which pbRun_Click saves after each run.
        Dim ini As IniAccess = New IniAccess(basGlobal.gsSisetuIni, 255) '//ADD 2001.08.29
        Const iFlg As Short = 0
        '初期化
        miSelectCnt = 0
		
		'ＤＢオープン
		If Not pPrOpenDB Then Exit Sub
		' Both databases must be open because pKoshuList reads the hyo table from gprDB and the
		' koshu table from gSisetuDB.
		If Not pSisetuOpenDB Then Exit Sub
		
		'工種一覧作成
		Call pKoshuList(iFlg)
		
		'ＤＢクローズ
		Call pPrCloseDB()
		' The databases are closed again straight away. Later handlers each reopen what they need.
		Call pSisetuCloseDB()
        '//ADD 2001.08.29 ＜---------------ここから
        txtOutPath.Text = pStrCorrect(ini.GetProfile("CheckResult", "Folder_Path").ToString)
        '//ADD-END 2001.08.29 ＜--------------- 
        '//実行ボタンドーン使用不可
        pbRun.Enabled = False

		'タイトル位置修正
		Call TitleBer(Me, False)
		
		' Clearing the current cell leaves no row highlighted when the form first opens.
		DataGridView1.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Works as a toggle. If any row is unticked, every row is ticked, and only when all rows are
    ''' already ticked are they all cleared.
    ''' </summary>
    Private Sub pbAllSlct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbAllSlct.Click
        'チェックボックスセット状態を取得
        Dim iChk As Integer
        Dim iCnt As Integer
        Dim blnChk As Boolean
        iCnt = 0
		blnChk = False 'Falseセット
		For iChk = 0 To DataGridView1.RowCount - 1
			' A cell that has never been set holds Nothing and counts as unticked.
			If DataGridView1(0, iChk).Value Is Nothing Then
				blnChk = True
				Exit For
			ElseIf CInt(DataGridView1(0, iChk).Value) = 0 Then
				blnChk = True
				Exit For
			End If
		Next 
		
		'指定されたチェックボックスセット
		For iChk = 0 To DataGridView1.RowCount - 1
			' Writes a Boolean, while other code writes 0 or 1. The "<> 0" tests elsewhere accept
			' both, because CInt(True) is -1.
			DataGridView1(0, iChk).Value = blnChk
		Next 
		
        ' The run button follows the new state, so clearing all rows disables it.
        pbRun.Enabled = blnChk
    End Sub

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        '終了する
        Call Me.Close()
    End Sub

    Private Sub pbRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbRun.Click


		Dim ii As Integer
		Dim jj As Integer
		Dim iEndFlg As Integer
		Dim iEndRow As Integer
		Dim strSeiri1 As String
		Dim strHyo As String
		Dim strSQL As String
		Dim prSetRec As DAO.Recordset
		Dim fso As New Scripting.FileSystemObject
		Dim RetCode As Integer
        Dim ini As IniAccess = New IniAccess(basGlobal.gsSisetuIni, 255) '//ADD 2001.08.29

		' pShisetuSet must come first because it fills msHyoNo, msKousyuNm and the per-record
		' global arrays used by the check.
		If Not pShisetuSet() Then Exit Sub
		
		If msHyoNo.Length < 1 Then Exit Sub
		
		'//ADD 2001.12.04 ＜-------------------------------------
		If RTrim(txtOutPath.Text) <> "" Then
			If fso.FolderExists(RTrim(txtOutPath.Text)) = False Then
				MsgBox("チェック結果出力先が存在しておりません。再度、出力先をご確認ください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "チェック結果出力先指定")
				Exit Sub
			End If
			
			' Strips one trailing backslash so that later paths built as folder & "\Err_log.txt"
			' do not get a doubled separator. For example, "C:\out\" becomes "C:\out".
			If VB.Right(txtOutPath.Text, 1) = "\" Then
				gsErrLogPath = VB.Left(txtOutPath.Text, Len(txtOutPath.Text) - 1)
				gstrDaichoFilePath = VB.Left(txtOutPath.Text, Len(txtOutPath.Text) - 1)
			Else
				gsErrLogPath = txtOutPath.Text
				gstrDaichoFilePath = txtOutPath.Text
			End If
		Else
			MsgBox("チェック結果出力先が指定されておりません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "チェック結果出力先指定")
			Exit Sub
		End If
		
        '//ADD-END 2001.12.04 ＜-------------------------------------

        'ログ状態を確認する---------------------------------------------------

        'エラーログーファイルを確認する
        Select Case MsgBox("ログファイルを一旦消去しますか？", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "データチェック") '//MOD 2001.12.04
			' Yes starts the logs empty, No appends to them, and Cancel or closing the box
			' abandons the run before anything is written.
			Case MsgBoxResult.Yes
				gintErrWriteFlg = 0
			Case MsgBoxResult.No
				gintErrWriteFlg = 1
			Case Else
				Exit Sub
		End Select
		
		'ログファイルを作り直すフラグを設定する（0:作る、1:作らない）
		'「はい」
		If gintErrWriteFlg = 0 Or fso.FileExists(gsErrLogPath & "\Err_log.txt") = False Then
			' Opening a file for Output creates it or truncates it, so this runs when the user
			' chose to clear the logs or when the file does not exist yet.
			FileOpen(1, gsErrLogPath & "\" & "Err_log.txt", OpenMode.Output)
			FileClose(1)
		End If
		
		If gintErrWriteFlg = 0 Or fso.FileExists(gsErrLogPath & "\Error.csv") = False Then
			FileOpen(1, gsErrLogPath & "\" & "Error.csv", OpenMode.Output)
			FileClose(1)
		End If
		
		'csvファイルのヘッダを書く
		gintErrCsvFlg = 0
		
		'請負データファイル作成---------------------------------------------------

		'デフォルトの配列サイズを設定
		iEndRow = msHyoNo.Length
		' One entry per ticked kind. Index jj matches msHyoNo(jj), which is the order pUpdateKoshu
		' relies on.
		ReDim gtypeDataChk(iEndRow - 1)
		
		'選択されたレコード数分の工種チェックフラグはクリアしておく
		For jj = 0 To iEndRow - 1
			gtypeDataChk(jj).HyoNo = msHyoNo(jj)
			gtypeDataChk(jj).KoshuName = msKousyuNm(jj)
			' All five flags start at 0. pUpdateKoshu treats any nonzero flag as an error for that
			' kind.
			gtypeDataChk(jj).NullFlg = 0
			gtypeDataChk(jj).CodeFlg = 0
			gtypeDataChk(jj).RecFlg = 0
			gtypeDataChk(jj).SizeFlg = 0
			gtypeDataChk(jj).TypeFlg = 0
		Next jj
		
		'ＤＢオープン
		If Not pPrOpenDB Then Exit Sub
		If Not pSisetuOpenDB Then Exit Sub
		
		If gblnDaichouFlg = True Then
			' The history database is opened only for the ChkDaicho path, and it is closed under
			' the same condition further down.
			If pHistoryOpenDB = False Then Exit Sub
		End If
		
		'データチェック実行
		Me.Hide()
		frmPrgsDlg.Text = "データチェック"
		' The form is hidden and frmMain is disabled while the check runs, so that the user cannot
		' start another action. Both are restored after the call returns.
		frmPrgsDlg.Show()
		frmMain.Enabled = False
        If gblnDaichouFlg = True Then
            RetCode = ChkDaicho(True)
        Else
            RetCode = ChkDataCheck(True)
        End If
        frmPrgsDlg.Close()
        frmMain.Enabled = True
        '//ADD 2001.09.27 ＜--------------------------------------
        'KOSHUテーブルの更新
        If RetCode <> 2 Then
            ' The check result is written to koshu only when the check itself did not fail
            ' (RetCode 2). Errors found in the data (RetCode 1) are still recorded.
            Call pUpdateKoshu()
        End If
		
		'ＤＢクローズ
		Call pPrCloseDB()
		Call pSisetuCloseDB()
		
		If gblnDaichouFlg = True Then
			Call pHistoryCloseDB()
		End If
		
		If RetCode = 1 Then 'Err発生時
			If gblnDaichouFlg = True Then
				MsgBox("指定された工種にエラーが発生しております。詳しくはERR_LOGを参照してください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "データチェック")
				' RetCode is reused here for the ShellExecuteA result. This is harmless only
				' because the result branches have already been chosen.
				If fso.FileExists(gstrDaichoFilePath & "\Err_log.txt") = True Then
					RetCode = WinApi.ShellExecuteA(frmMain.Handle.ToInt32, "Open", gstrDaichoFilePath & "\Err_log.txt", "", "", 1)
				End If
			Else 
				frmChkDlg.ShowDialog()
			End If
		ElseIf RetCode = 0 Then 'Err無し
			MsgBox("指定された工種にエラーはありませんでした。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "データチェック")
		ElseIf RetCode = 2 Then 'チェック失敗
			MsgBox("データチェックに失敗しました。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "データチェック")
		End If
		'//ADD 2002.02.07 ＜-------------------------------------
        ini.SetProfile("CheckResult", "Folder_Path", gstrDaichoFilePath)
		'//ADD-END 2002.02.07 ＜-------------------------------------
		
		'チェック中にログ消去処理が行われるのでその間に処理を入れる
		'工種一覧作成
		If pPrOpenDB = False Then Exit Sub
		If pSisetuOpenDB = False Then Exit Sub
		
		' The grid is rebuilt so that the new check dates and error marks appear. This also resets
		' every tick to 0, which is why the run button is disabled next.
		Call pKoshuList(0)
		pbRun.Enabled = False
		
		'ＤＢクローズ
		Call pPrCloseDB()
		Call pSisetuCloseDB()
		
		Call Me.Show()
    End Sub

    Private Sub pdDlgDisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pdDlgDisp.Click
        Dim objDisk As clsDisk
		Dim strFolder As String

        objDisk = New clsDisk

        'フォルダ選択ダイアログボックス表示
		With objDisk
			' mFolderDlg returns the literal string "Cancel" when the dialog is dismissed. In that
			' case the text box keeps its previous path.
			strFolder = .mFolderDlg(Me.Handle.ToInt32, "")
		End With
		
		If strFolder = "Cancel" Then
			Exit Sub
		End If
		
        txtOutPath.Text = strFolder
    End Sub

    ''' <summary>
    ''' The iFlg argument only controls the wait cursor. Both callers here pass 0, so no wait cursor
    ''' is shown.
    ''' </summary>
    Private Function pKoshuList(ByRef iFlg As Short) As Boolean
        '機能      : 工種一覧作成処理


		Dim RecSet As DAO.Recordset
		Dim strSQL As String
		Dim irec As Integer
		Dim iCnt As Short
		Dim strErr As String
		
		Try
			'検索中カーソル表示
			If iFlg <> 0 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'マウスカーソルを砂時計にする
			End If
			
			'工種一覧作成処理実行
			If pKoshuMake = False Then
				pKoshuList = False
				Exit Function
			End If
			
			'工種一覧ＳＱＬ作成(koshu)
			strSQL = "SELECT " & "[ＤＢ表名]," & "[チェック日付]," & "[工種名]," & "[表番号]," & "[エラー有無フラグ]," & "[親ＤＢ表名]," & "[子ＤＢ表名] " & "FROM [koshu] " & "WHERE " & "([作成データ年度]='0000') AND " & "([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') " & "ORDER BY [表番号]"
			
			'工種一覧レコードセット作成
			RecSet = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
			
			irec = 0
			DataGridView1.RowCount = 0 '//MOD-ADD 2001.12.13

			' In a DAO dynaset, RecordCount is only complete after MoveLast. That is why the code
			' moves to the last record before sizing the grid and then returns to the first.
			If Not RecSet.EOF Then
				'レコード最後へ
				RecSet.MoveLast()
				'イメージコントロル個数を設定
				DataGridView1.RowCount = RecSet.RecordCount

				'最初のレコードへ
				RecSet.MoveFirst()

				'レコード終わりまで読み込み
				Do While Not RecSet.EOF

					DataGridView1(0, irec).Value = 0

					If IsDBNull(RecSet.Fields(0).Value) Then
						DataGridView1(1, irec).Value = ""
					Else
						DataGridView1(1, irec).Value = ConvStr(RecSet.Fields(0).Value)
					End If

					' The error flag becomes a mark after the date: 1 gives " ×", 0 gives " ○",
					' and Null gives blanks. For example, a check date with flag 1 shows as
					' "yyyy/mm/dd ×".
					If IsDBNull(RecSet.Fields(4).Value) Then
						strErr = "   "
					ElseIf CInt(RecSet.Fields(4).Value) = 1 Then
						strErr = " ×"
					ElseIf CInt(RecSet.Fields(4).Value) = 0 Then
						strErr = " ○"
					End If


					If IsDBNull(RecSet.Fields(1).Value) Then
						DataGridView1(2, irec).Value = ""
					Else
						DataGridView1(2, irec).Value = VB6.Format(CStr(RecSet.Fields(1).Value), "yyyy/mm/dd") & strErr
					End If

					' Grid columns 3 to 7 take recordset fields 2 to 6: the kind name, table
					' number, error flag, and parent and child table names.
					For iCnt = 3 To 7
						If IsDBNull(RecSet.Fields(iCnt - 1).Value) Then
							DataGridView1(iCnt, irec).Value = ""
						ElseIf TypeOf RecSet.Fields(iCnt - 1).Value Is Date Then
							DataGridView1(iCnt, irec).Value = VB6.Format(CStr(RecSet.Fields(iCnt - 1).Value), "yyyy/mm/dd")
						Else
							DataGridView1(iCnt, irec).Value = CStr(RecSet.Fields(iCnt - 1).Value)
						End If
					Next iCnt

					'配列に格納
					ReDim Preserve PstrOya(irec)
					ReDim Preserve PstrKo(irec)
					If IsDBNull(RecSet.Fields("親ＤＢ表名").Value) Then
						PstrOya(irec) = ""
					Else
						PstrOya(irec) = ConvStr(RecSet.Fields("親ＤＢ表名").Value)
					End If
					If IsDBNull(RecSet.Fields("子ＤＢ表名").Value) Then
						PstrKo(irec) = ""
					Else
						PstrKo(irec) = ConvStr(RecSet.Fields("子ＤＢ表名").Value)
					End If


					irec = irec + 1

					RecSet.MoveNext()

				Loop

			End If

			'レコードセットクローズ
			RecSet.Close()

			If iFlg <> 0 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 'マウスカーソルをもとに戻す
			End If
			
			pKoshuList = True
			
		Catch ex As Exception
			'マウスカーソルをもとに戻す
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 'マウスカーソルをもとに戻す
			MsgBox("工種の一覧作成でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
			' On any exception the grid may be partly filled and the arrays may be shorter than
			' the row count.
			pKoshuList = False
		End Try
	End Function
	
	'工事に対する工種データ作成
	Function pKoshuMake() As Boolean
		Dim prSisetuKoshu As DAO.Recordset
		Dim prKoshu As DAO.Recordset
		Dim prKoshu2 As DAO.Recordset
		Dim prSetKoshu As DAO.Recordset
		Dim ii, i As Integer
		Dim dmpSql As String
		Dim dmpSql2 As String
		Dim tmpSql As String
        Dim strKoujiNo As String
		Dim strTokki As String
		Dim strTokki2 As String
		Dim strTokki3 As String
		Dim strKouban() As String
		Dim strChkDate() As String
		Dim strErrFlg() As String
		Dim CntCheck As Integer
		Dim intRecCnt As Integer
        Dim en As DAO.Workspace

		Try
			en = UpgradeSupport.DAODBEngine_definst.Workspaces(0)
			en.BeginTrans()
			
			'工事番号、作成データ年度が同じで、チェック日付が入っている工種を検索
			dmpSql = "SELECT " & "[ＤＢ表名]," & "[チェック日付]," & "[工種名]," & "[表番号]," & "[エラー有無フラグ] " & "FROM [koshu] " & "WHERE " & "([作成データ年度]='0000') AND  " & "([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') " & "ORDER BY [表番号]"
			
			'工種一覧レコードセット作成
			prSisetuKoshu = gSisetuDB.OpenRecordset(dmpSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
			
			If Not prSisetuKoshu.EOF Then
				' The backup arrays are 1-based and slot 0 stays unused. For example, three dated
				' rows leave CntCheck at 4, and the restore loop runs from 1 to 3.
				CntCheck = 1
				Do While Not prSisetuKoshu.EOF
					'チェック日付が入っていれば、バックアップする
					If Not IsDBNull(prSisetuKoshu.Fields("チェック日付").Value) Then
						ReDim Preserve strKouban(CntCheck)
						ReDim Preserve strChkDate(CntCheck)
						ReDim Preserve strErrFlg(CntCheck)
						strKouban(CntCheck) = ConvStr(prSisetuKoshu.Fields("表番号").Value)
						strChkDate(CntCheck) = ConvStr(prSisetuKoshu.Fields("チェック日付").Value)
						strErrFlg(CntCheck) = ConvStr(prSisetuKoshu.Fields("エラー有無フラグ").Value)
						CntCheck = CntCheck + 1
					End If
					prSisetuKoshu.MoveNext()
				Loop
			End If
			
			prSisetuKoshu.Close()
			prSisetuKoshu = Nothing
			
			'工事に対する工種をすべて削除（koshuから）
			tmpSql = "DELETE FROM [koshu]"
			tmpSql = tmpSql & " WHERE [作成データ年度]='0000'"
			tmpSql = tmpSql & " AND [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
			' Every row for the project is deleted before re-inserting. The check dates and flags
			' survive only through the arrays filled above.
			gSisetuDB.Execute(tmpSql)
			
			'工事単位の工種一覧ＳＱＬ作成（hyoテーブルから）
			dmpSql2 = "SELECT " & "[工種番号]," & "[工種名]," & "[表番号]," & "[ＤＢ表名]," & "[親子孫関係フラグ]," & "[表属性フラグ]," & "[親ＤＢ表名]," & "[子ＤＢ表名] " & "FROM [hyo]"
			
			'工種一覧レコードセット作成（hyoテーブルから）
			prKoshu = gprDB.OpenRecordset(dmpSql2, DAO.RecordsetTypeEnum.dbOpenDynaset)
			
			'koshuテーブルレコードセット作成
			tmpSql = "SELECT * FROM [koshu]"
			prSetKoshu = gSisetuDB.OpenRecordset(tmpSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
			
			Do While Not prKoshu.EOF
				'    ↓ADD-BEGIN 2001.04.19
				tmpSql = "SELECT COUNT(*) FROM  [" & ConvStr(prKoshu.Fields("ＤＢ表名").Value) & "] WHERE 工事番号='" & Replace(gsKojiArray(1), "'", "''") & "'"
				prKoshu2 = gSisetuDB.OpenRecordset(tmpSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
				' A hyo entry is copied only if its own table holds at least one record for this
				' project. Kinds with no data never reach the grid.
				intRecCnt = CInt(prKoshu2.Fields(0).Value)
				prKoshu2.Close()
				
				If intRecCnt = 0 Then
					GoTo SetKoshuNext
				End If
				'    ↑ADD-END 2001.04.19
				prSetKoshu.AddNew()
				prSetKoshu.Fields("作成データ年度").Value = "0000"
				prSetKoshu.Fields("工種番号").Value = prKoshu.Fields("工種番号").Value
				prSetKoshu.Fields("工種名").Value = prKoshu.Fields("工種名").Value
				prSetKoshu.Fields("表番号").Value = prKoshu.Fields("表番号").Value
				prSetKoshu.Fields("ＤＢ表名").Value = prKoshu.Fields("ＤＢ表名").Value
				prSetKoshu.Fields("親子孫関係フラグ").Value = prKoshu.Fields("親子孫関係フラグ").Value
				prSetKoshu.Fields("表属性フラグ").Value = prKoshu.Fields("表属性フラグ").Value
				prSetKoshu.Fields("親ＤＢ表名").Value = prKoshu.Fields("親ＤＢ表名").Value
				prSetKoshu.Fields("子ＤＢ表名").Value = prKoshu.Fields("子ＤＢ表名").Value
				prSetKoshu.Fields("工事番号").Value = gsKojiArray(1)
				prSetKoshu.Update()
SetKoshuNext: 
				prKoshu.MoveNext()
			Loop 
			
			prKoshu.Close()
			prSetKoshu.Close()
			
			'工事単位の工種テーブルにバックアップしておいたチェック情報を更新する
			For ii = 1 To CntCheck - 1
				' Check results are restored by table number. A backed-up number that no longer
				' has a row is skipped.
				dmpSql = "SELECT * FROM [koshu] WHERE ([作成データ年度]='0000') AND  ([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') AND  ([表番号]='" & Replace(strKouban(ii), "'", "''") & "')"
				prSisetuKoshu = gSisetuDB.OpenRecordset(dmpSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
				
				If Not prSisetuKoshu.EOF Then
					prSisetuKoshu.Edit()
					prSisetuKoshu.Fields("チェック日付").Value = CDate(strChkDate(ii))
					prSisetuKoshu.Fields("エラー有無フラグ").Value = strErrFlg(ii)
					prSisetuKoshu.Update()
				End If
				prSisetuKoshu.Close()
			Next ii
			
			en.CommitTrans()
			pKoshuMake = True
			
		Catch ex As Exception
			MsgBox("工事に対する工種データ作成でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
			en.Rollback()
			pKoshuMake = False
		End Try
	End Function
	
	''' <summary>
	''' Collects the ticked rows into msHyoNo and msKousyuNm. For every record of each ticked table,
	''' it also stores one entry in the global arrays gstrSisetu, gstrHuzuNo, gstrSeiriNo1 and
	''' gintKoshuCnt. Returns True only when all tables were read.
	''' </summary>
	Private Function pShisetuSet() As Boolean
		
		Dim strSQL As String
		Dim strDBName As String
		Dim prSetRec As DAO.Recordset
		Dim strHyoName As String
		Dim i As Integer
		Dim jj As Integer 'ローカル変数
		Dim cnt As Integer
		Dim intkoshu As Integer
		
		'全グローバル変数クリア
		gstrSisetu = Nothing
		gstrHuzuNo = Nothing
		gstrSeiriNo1 = Nothing
		gintKoshuCnt = Nothing
		
		Try
			intkoshu = 0
			cnt = 0
			
			'ＤＢオープン
			If Not pPrOpenDB Then Exit Function
			' Exit Function here returns False. The Finally block still runs.
			If Not pSisetuOpenDB Then Exit Function
			
			'工種数分
			For i = 0 To DataGridView1.RowCount - 1
				If Not DataGridView1(0, i).Value Is Nothing Then
					If CInt(DataGridView1(0, i).Value) <> 0 Then
						
						'工種名取得
						strHyoName = ConvStr(DataGridView1(1, i).Value)
						strDBName = ConvStr(DataGridView1(3, i).Value)
						
						ReDim Preserve msHyoNo(intkoshu)
						ReDim Preserve msKousyuNm(intkoshu)
						msKousyuNm(intkoshu) = ConvStr(DataGridView1(3, i).Value)
						msHyoNo(intkoshu) = ConvStr(DataGridView1(4, i).Value)
						intkoshu = intkoshu + 1
						
						strSQL = "SELECT [工種番号],[附図対応番号],[整理番号１] " & "FROM [" & strHyoName & "] " & "WHERE ( [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "') " & "ORDER BY [工種番号],[附図対応番号],[整理番号１]"
						prSetRec = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						
						'施設レコード数分繰り返し
						Do While Not prSetRec.EOF
							ReDim Preserve gstrSisetu(cnt)
							ReDim Preserve gstrHuzuNo(cnt)
							ReDim Preserve gstrSeiriNo1(cnt)
							ReDim Preserve gintKoshuCnt(cnt)
							
							gstrSisetu(cnt) = strDBName
							If IsDBNull(prSetRec.Fields("附図対応番号").Value) Then
								gstrHuzuNo(cnt) = ""
							Else
								gstrHuzuNo(cnt) = ConvStr(prSetRec.Fields("附図対応番号").Value)
							End If
							gstrSeiriNo1(cnt) = ConvStr(prSetRec.Fields("整理番号１").Value)
							' Holds the 1-based position of the kind among the ticked rows,
							' because intkoshu has already been incremented. Records of the first
							' ticked kind get 1.
							gintKoshuCnt(cnt) = intkoshu
							
							cnt = cnt + 1
							prSetRec.MoveNext()
						Loop 
						'レコードセットクローズ
						prSetRec.Close()
					End If
				End If
			Next i
			
			'ＤＢクローズ
			Call pPrCloseDB()
			Call pSisetuCloseDB()
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 'マウスカーソルをもとに戻す
			
			pShisetuSet = True
			Exit Function

		Catch ex As Exception
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 'マウスカーソルをもとに戻す
			MsgBox("施設情報取得でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
			pShisetuSet = False
		Finally
			'ＤＢクローズ
			Call pPrCloseDB()
			' The databases are closed on every exit path, including after the explicit close in
			' the Try block.
			Call pSisetuCloseDB()
			
			'マウスカーソルをもとに戻す
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 'マウスカーソルをもとに戻す
		End Try
	End Function
	
	''' <summary>
	''' For each ticked kind, stamps today's date and an error flag of "1" or "0" into its koshu
	''' row. The flag comes from the matching gtypeDataChk entry. Returns 0 when every row is
	''' updated and 1 on the first error. Rows already updated before that error stay updated.
	''' </summary>
	Public Function pUpdateKoshu()
		
		Dim MySet As DAO.Recordset
		Dim strSQL As String
		Dim ii As Integer
		
        On Error GoTo pUpdateKoshu_Err

        For ii = 0 To UBound(msHyoNo)
            ' Uses double-quoted literals, with embedded quotes doubled, for the table and project
            ' numbers.
            strSQL = "SELECT [チェック日付],[エラー有無フラグ] FROM [koshu] WHERE (([表番号] = """ & Replace(gtypeDataChk(ii).HyoNo, """", """""") & """)  AND  ([工事番号] = """ & Replace(gsKojiArray(1), """", """""") & """) AND ([作成データ年度] = '0000'))"

            MySet = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            MySet.Edit()
            MySet.Fields(0).Value = VB6.Format(Today, "yyyy/mm/dd")
            If gtypeDataChk(ii).NullFlg <> 0 Or gtypeDataChk(ii).CodeFlg <> 0 Or gtypeDataChk(ii).RecFlg <> 0 Or gtypeDataChk(ii).SizeFlg <> 0 Or gtypeDataChk(ii).TypeFlg <> 0 Then 'エラーがあった場合
                MySet.Fields(1).Value = "1"
            Else
                MySet.Fields(1).Value = "0"
            End If
            MySet.Update()
            MySet.Close()
        Next ii

        pUpdateKoshu = 0
		Exit Function

pUpdateKoshu_Err: 
		pUpdateKoshu = 1
	End Function
	
	''' <summary>
	''' A click on any cell of a data row toggles its tick. Row indexes below 0 belong to the header
	''' and are ignored.
	''' </summary>
	Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
		Dim jj As Integer
		Dim ii As Integer
		Dim strParent As String
		Dim strSQL As String
		Dim prKoushu As DAO.Recordset
		Dim bChecked As Boolean
		Dim strKo As String
		
		'ヘッダーの行上でクリックされた時、チェックボックスがついているセルだった時
		If e.RowIndex > -1 Then
			If DataGridView1(0, e.RowIndex).Value Is Nothing Then
				DataGridView1(0, e.RowIndex).Value = 1
				bChecked = True
			ElseIf CInt(DataGridView1(0, e.RowIndex).Value) = 0 Then
				DataGridView1(0, e.RowIndex).Value = 1
				bChecked = True
			Else
				DataGridView1(0, e.RowIndex).Value = 0
				bChecked = False
			End If
			
			' The group key is the row's parent table, or the row's own table name when it has no
			' parent. Rows are then matched on that key.
			If PstrOya(e.RowIndex) = "" Then
				strParent = ConvStr(DataGridView1(1, e.RowIndex).Value)
			Else
				strParent = PstrOya(e.RowIndex)
			End If
			
			strKo = PstrKo(e.RowIndex)
			
			'同じ工種名を配置しているものを選択状態にする
			For ii = 0 To DataGridView1.RowCount - 1
				' Rows are ticked or cleared together when they are the parent or the child
				' itself, share the same non-empty parent, or share the same non-empty child. For
				' example, clicking a child row also sets its parent and its siblings.
				If ConvStr(DataGridView1(1, ii).Value) = strParent OrElse ConvStr(DataGridView1(1, ii).Value) = strKo Then
					DataGridView1(0, ii).Value = bChecked
				ElseIf PstrOya(ii) = strParent And PstrOya(ii) <> "" Then 
					DataGridView1(0, ii).Value = bChecked
				ElseIf PstrKo(ii) = strKo And PstrKo(ii) <> "" Then 
					DataGridView1(0, ii).Value = bChecked
				End If
			Next 
			' The run button is enabled only while at least one row stays ticked.
			pbRun.Enabled = False
			
			For ii = 0 To DataGridView1.RowCount - 1
				If Not DataGridView1(0, ii).Value Is Nothing Then
					If CInt(DataGridView1(0, ii).Value) <> 0 Then
						pbRun.Enabled = True
						Exit For
					End If
				End If
			Next ii
			
		End If
	End Sub
End Class
