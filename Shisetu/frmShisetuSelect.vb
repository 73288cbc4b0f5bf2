' Lists the facility records of one construction job at one of three levels, chosen by giOyaKoFlg:
' parent (0), child 子 (1) or grandchild 孫 (2). The user ticks rows to modify, delete or add them.
' setDatagridview fills the grid, through pGetOyaSisetu for parents or mGetKoSisetu for the lower
' levels, which builds the columns from the komoku field definitions and the rows from the
' facility table. Each action hands the chosen row on through shared globals: gtypeSisetuKey holds
' the key (FuzuNo, Seri1 to Seri3), and giOyaPos, giKoPos and giMagoPos pick the tables. Screens
' hand over by closing or hiding this form and calling ShowDialog on the next one.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmShisetuSelect

	Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
		' Going back from a lower level moves giOyaKoFlg up one step and clears that level's key
		' in both key structures, so the entry screen of the record above opens without a selected
		' child or grandchild.
		If giOyaKoFlg = 0 Then
			Me.Close()
		ElseIf giOyaKoFlg = 1 Then
			Me.Close()
			giOyaKoFlg = 0
			gtypeSisetuKey.Seri2 = ""
			gtypeTourokuKey.Seri2 = ""
			frmShisetuSet2.ShowDialog()
		ElseIf giOyaKoFlg = 2 Then
			Me.Close()
			giOyaKoFlg = 1
			gtypeSisetuKey.Seri3 = ""
			gtypeTourokuKey.Seri3 = ""
			frmShisetuSet2.ShowDialog()
		End If
	End Sub

	Private Sub cbDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDEL.Click
		Dim fs As Scripting.FileSystemObject
		fs = New Scripting.FileSystemObject
		' Cancel ends the method before any database is opened.
		If MsgBox("選択された施設を削除します。よろしいですか。", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "削除") = MsgBoxResult.Cancel Then Exit Sub
		Try
			Dim No As Short
			' Column 0 holds the tick box; each ticked row is deleted in turn, with both databases
			' opened and closed around that row.
			For row = 0 To DataGridView1.RowCount - 1
				If DataGridView1(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1(0, row).Value) Then

					If pSisetuOpenDB() = False Then Exit Sub
					If pPrOpenDB() = False Then Exit Sub

					Dim rs As DAO.Recordset
					Dim strSQL, strFolderPath As String

					giShisetu = 1     '施設選択
					' A parent delete cascades: its row, then the rows sharing its 整理番号１ in each
					' child table and in each of those tables' grandchild tables, then its images.
					' The keys are read from grid columns 1 (kind), 2 (FuzuNo) and 8 (Seri1).
					If giOyaKoFlg = 0 Then
						giTurokuOyaFlg = 1
						gsShubetu_name = ConvStr(DataGridView1(1, row).Value)
						' If no kind name matches, giOyaPos keeps whatever value it had before.
						For i = 0 To giOyaTableSu - 1
							If gsOyaKousyu(i) = gsShubetu_name Then
								giOyaPos = i
								Exit For
							End If
						Next

						gtypeSisetuKey.FuzuNo = ConvStr(DataGridView1(2, row).Value)
						gtypeSisetuKey.Seri1 = ConvStr(DataGridView1(8, row).Value)

						gtypeSisetuKey.Seri2 = ""
						gtypeSisetuKey.Seri3 = ""

						'親削除
						strSQL = "DELETE * FROM [" & gsOyaTableName(giOyaPos) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "'"
						gSisetuDB.Execute(strSQL)

						'工種
						Call pGetKoHyoTable(gprDB, gsOyaTableName(giOyaPos), gsOyaKousyuName(giOyaPos))

						' The child and grandchild deletes filter only on job number and 整理番号１, so
						' every lower record under this parent goes, whatever its 整理番号２ or ３.
						For k = 0 To giKoTableSu - 1
							strSQL = "DELETE * FROM [" & gsKoTableName(k) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "'"
							gSisetuDB.Execute(strSQL)

							Call pGetMagoHyoTable(gprDB, gsKoTableName(k), gsKoKousyuName(k))
							For m = 0 To giMagoTableSu - 1
								strSQL = "DELETE * FROM [" & gsMagoTableName(m) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "'"
								gSisetuDB.Execute(strSQL)
							Next
						Next

						'画像データ
						strSQL = "SELECT * FROM IMAGE"
						strSQL = strSQL & " WHERE 工事番号='" & mSqlStr(gsKojiArray(1)) & "' and 工種番号='" & mSqlStr(gsOyaKousyuName(giOyaPos)) & "' and 附図対応番号='" & mSqlStr(gtypeSisetuKey.FuzuNo) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "'"
						rs = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						If rs.EOF = False Then
							' Image folders are named FuzuNo & Seri1 & No, for No 1 and 2. For
							' example, FuzuNo "A" and Seri1 "01" give folders "A011" and "A012"
							' under TEMP\job\kind. They are only looked for when IMAGE has a
							' matching record.
							For No = 1 To 2
								strFolderPath = gsAppFPath & "\TEMP\" & gsKojiArray(1) & "\" & gsOyaKousyuName(giOyaPos) & "\" & gtypeSisetuKey.FuzuNo & gtypeSisetuKey.Seri1 & CStr(No)
								If fs.FolderExists(strFolderPath) Then
									fs.DeleteFolder(strFolderPath, False)
								End If
							Next No
						End If
						' The IMAGE rows are removed after their folders, using the same four-key
						' filter as the SELECT above.
						strSQL = "DELETE FROM IMAGE"
						strSQL = strSQL & " WHERE 工事番号='" & mSqlStr(gsKojiArray(1)) & "' and 工種番号='" & mSqlStr(gsOyaKousyuName(giOyaPos)) & "' and 附図対応番号='" & mSqlStr(gtypeSisetuKey.FuzuNo) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "'"
						gSisetuDB.Execute(strSQL)

					ElseIf giOyaKoFlg = 1 Then
						giTurokuKoFlg = 1
						' At the lower levels the row key sits in the last, hidden column, which
						' mGetKoSisetu fills with 整理番号２ or ３.
						gtypeSisetuKey.Seri2 = ConvStr(DataGridView1(DataGridView1.ColumnCount - 1, row).Value)

						'子削除
						strSQL = "DELETE * FROM [" & gsKoTableName(giKoPos) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "' and 整理番号２='" & mSqlStr(gtypeSisetuKey.Seri2) & "'"
						gSisetuDB.Execute(strSQL)
						'孫
						Call pGetMagoHyoTable(gprDB, gsKoTableName(giKoPos), gsKoKousyuName(giKoPos))
						For m = 0 To giMagoTableSu - 1
							strSQL = "DELETE * FROM [" & gsMagoTableName(m) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "' and 整理番号２='" & mSqlStr(gtypeSisetuKey.Seri2) & "'"
							gSisetuDB.Execute(strSQL)
						Next

					ElseIf giOyaKoFlg = 2 Then
						gtypeSisetuKey.Seri3 = ConvStr(DataGridView1(DataGridView1.ColumnCount - 1, row).Value)

						'孫削除
						strSQL = "DELETE * FROM [" & gsMagoTableName(giMagoPos) & "] WHERE [工事番号] = '" & mSqlStr(gsKojiArray(1)) & "' and 整理番号１='" & mSqlStr(gtypeSisetuKey.Seri1) & "' and 整理番号２='" & mSqlStr(gtypeSisetuKey.Seri2) & "' and 整理番号３='" & mSqlStr(gtypeSisetuKey.Seri3) & "'"
						gSisetuDB.Execute(strSQL)
					End If
					Call pPrCloseDB()
					Call pSisetuCloseDB()
				End If
			Next
			' The grid is rebuilt once, after every ticked row has been handled, which also
			' untticks all rows and disables the buttons.
			Call setDatagridview()
		Catch ex As Exception
			MsgBox("施設選択削除処理でエラーが発生しました。" & ex.Message)
		End Try
	End Sub

	Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
		' Simulates an F1 key press, so the help opens the same way it does from the keyboard.
		SendKeys.Send("{F1}")
	End Sub

	Private Sub cbShuusei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbShuusei.Click
		' The first checked row is opened, with its keys read as cbDEL reads them, in the entry
		' form for a table with (frmShisetuSet2) or without (frmShisetuSet) tables below it.
		For row = 0 To DataGridView1.RowCount - 1
			If DataGridView1(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1(0, row).Value) Then
				giShisetu = 1	 '施設選択
				If giOyaKoFlg = 0 Then
					giTurokuOyaFlg = 1
					gsShubetu_name = ConvStr(DataGridView1(1, row).Value)
					For i = 0 To giOyaTableSu - 1
						If gsOyaKousyu(i) = gsShubetu_name Then
							giOyaPos = i
							Exit For
						End If
					Next
					gtypeSisetuKey.FuzuNo = ConvStr(DataGridView1(2, row).Value)
					gtypeSisetuKey.Seri1 = ConvStr(DataGridView1(8, row).Value)
					gtypeSisetuKey.Seri2 = ""
					gtypeSisetuKey.Seri3 = ""
					' The entry form is chosen using giKoTableSu and giMagoTableSu as they stand
					' after GetKoTableName or pGetMagoTableName.
					Call GetKoTableName()
				ElseIf giOyaKoFlg = 1 Then
					giTurokuKoFlg = 1
					gtypeSisetuKey.Seri2 = ConvStr(DataGridView1(DataGridView1.ColumnCount - 1, row).Value)
					Call pGetMagoTableName()
				Else
					gtypeSisetuKey.Seri3 = ConvStr(DataGridView1(DataGridView1.ColumnCount - 1, row).Value)
				End If

				Me.Close()
				If (giOyaKoFlg = 0 And giKoTableSu > 0) Or (giOyaKoFlg = 1 And giMagoTableSu > 0) Then
					frmShisetuSet2.ShowDialog()
				Else
					frmShisetuSet.ShowDialog()
				End If
				' Only the first ticked row is opened; any others are ignored.
				Exit Sub
			End If
		Next
	End Sub

	Private Sub cbTuika_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTuika.Click

		' Clearing the keys and setting giShisetu to 0 tells the next screens to create a record
		' instead of editing one.
		giShisetu = 0     '新規追加
		If giOyaKoFlg = 0 Then
			gtypeSisetuKey.FuzuNo = ""
			gtypeSisetuKey.Seri1 = ""
			gtypeSisetuKey.Seri2 = ""
			gtypeSisetuKey.Seri3 = ""
			giTurokuOyaFlg = 0
			Me.Hide()
			' A new parent starts with choosing its kind. If that dialog is not confirmed with OK,
			' the list is refreshed and shown again.
			If (frmShubetuSelect.ShowDialog() = Windows.Forms.DialogResult.OK) Then
				Me.Close()
			Else
				Call setDatagridview()
				Me.Show()
			End If
		ElseIf giOyaKoFlg = 1 Then
			giTurokuKoFlg = 0
			Call pGetMagoTableName()
			' Without detail tables the child is entered in frmShisetuSet. The entry screen's 戻る
			' opens this list again, as after 修正.
			If giMagoTableSu = 0 Then
				Me.Close()
				frmShisetuSet.ShowDialog()
			Else
				Me.Close()
				frmShisetuSet2.ShowDialog()
			End If

		ElseIf giOyaKoFlg = 2 Then
			' A grandchild never has tables below it, so its entry always uses frmShisetuSet.
			Me.Close()
			frmShisetuSet.ShowDialog()
		End If
	End Sub


	Private Sub frmShisetuSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.F1 Then
			' The help topic is opened from OPHelp_C.chm in the application folder.
			Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", Windows.Forms.HelpNavigator.TopicId, "12001")
		End If
	End Sub

	Private Sub frmShisetuSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'ダブルバッファリング
		Dim i As System.Reflection.PropertyInfo = GetType(System.Windows.Forms.DataGridView).GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
		i.SetValue(Me.DataGridView1, True, Nothing)

		Call setDatagridview()
		Call TitleBer(Me, False)
	End Sub

	Private Sub setDatagridview()
		Try
			' Auto-sizing is switched off before the rows are cleared, so resetting RowCount does
			' not trigger width recalculation. The first column (tick box) and the last (key)
			' column are left as they are.
			For i = 1 To DataGridView1.ColumnCount - 2
				DataGridView1.Columns(i).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.None
			Next
			DataGridView1.RowCount = 0
			' For levels 1 and 2, tbKoMago shows the name of the child or grandchild table being
			' listed. At the parent level it is hidden.
			If giOyaKoFlg = 0 Then
				'親施設
				If pGetOyaSisetu(DataGridView1) = False Then Exit Sub

				tbKoMago.Visible = False
				lbKoMago.Visible = False
			ElseIf giOyaKoFlg = 1 Then
				'子施設
				If mGetKoSisetu() = False Then Exit Sub

				tbKoMago.Visible = True
				tbKoMago.Text = gsKoSisetuName(giKoPos)
				lbKoMago.Visible = True
				lbKoMago.Text = "詳細情報"
			ElseIf giOyaKoFlg = 2 Then
				'孫施設
				If mGetKoSisetu() = False Then Exit Sub

				tbKoMago.Visible = True
				tbKoMago.Text = gsMagoSisetuName(giMagoPos)
				lbKoMago.Visible = True
				lbKoMago.Text = "詳細情報"
			End If

			gtypeSisetuKey.kojiNo = gsKojiArray(1)
			tbKojiName.Text = gsKojiArray(0)
			tbKensu.Text = ConvStr(DataGridView1.RowCount)

			' A freshly filled grid has no ticked rows, so modify and delete start disabled.
			cbShuusei.Enabled = False
			cbDEL.Enabled = False
			Call setAutoColumnWidth(DataGridView1)

		Catch ex As Exception
			MsgBox("データ読込：施設一覧表作成でエラーが発生しました。 (" & ex.Message & ")", MsgBoxStyle.Critical)
		End Try
	End Sub

	''' <summary>
	''' Rebuilds the grid columns and rows for the child or grandchild table. Returns False, with
	''' the cursor restored, when a database fails to open or any step throws.
	''' </summary>
	Private Function mGetKoSisetu() As Boolean
		Dim strSQL, OyaSQL As String
		Dim rs As DAO.Recordset
		Dim rsOya As DAO.Recordset
		Dim SetuName As String
		Dim RetSisetsu_name As String
		Dim lColmnSu As Integer

		strSQL = ""
		OyaSQL = ""
		RetSisetsu_name = ""

		lColmnSu = DataGridView1.ColumnCount
		Try
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			If pPrOpenDB() = False Then
				mGetKoSisetu = False
				Exit Function
			End If
			'施設データベース
			If pSisetuOpenDB() = False Then
				mGetKoSisetu = False
				Exit Function
			End If

			Select Case giOyaKoFlg
				Case 1   '子
					' komoku lists the fields to show for this table: those whose input flag is
					' '1' or '2', in display order, each with its screen label (field 0) and
					' database column name (field 1).
					strSQL = "SELECT [入力時項目名], [ＤＢ項目名] FROM komoku "
					strSQL = strSQL & "WHERE ("
					strSQL = strSQL & "(([入力対象有無フラグ] = '1') OR ([入力対象有無フラグ] = '2')) "
					strSQL = strSQL & "AND ([ＤＢ表名] = '" & mSqlStr(gsKoTableName(giKoPos)) & "')) "
					strSQL = strSQL & "ORDER BY [表示順]"

					OyaSQL = "SELECT * FROM[" & gsKoTableName(giKoPos) & "] "
					OyaSQL = OyaSQL & "WHERE (((工事番号)= '" & mSqlStr(gtypeSisetuKey.kojiNo) & "') "
					' An empty FuzuNo is matched as a NULL 附図対応番号 rather than as an empty string.
					If gtypeSisetuKey.FuzuNo <> "" Then
						OyaSQL = OyaSQL & "AND ((附図対応番号)='" & mSqlStr(gtypeSisetuKey.FuzuNo) & "') "
					Else
						OyaSQL = OyaSQL & "AND ((附図対応番号) IS NULL) "
					End If
					OyaSQL = OyaSQL & "AND ((整理番号１)='" & mSqlStr(gtypeSisetuKey.Seri1) & "') "
					OyaSQL = OyaSQL & "AND ((工種番号)='" & mSqlStr(gsKoKousyuName(giKoPos)) & "')"
					OyaSQL = OyaSQL & ") "
					OyaSQL = OyaSQL & "ORDER BY [整理番号２]"
				Case 2   '孫
					strSQL = "SELECT [入力時項目名], [ＤＢ項目名] FROM komoku "
					strSQL = strSQL & "WHERE ("
					strSQL = strSQL & "(([入力対象有無フラグ] = '1') OR ([入力対象有無フラグ] = '2')) "
					strSQL = strSQL & "AND ([ＤＢ表名] = '" & mSqlStr(gsMagoTableName(giMagoPos)) & "')) "
					strSQL = strSQL & "ORDER BY [表示順]"

					OyaSQL = "SELECT * "
					OyaSQL = OyaSQL & "FROM[" & gsMagoTableName(giMagoPos) & "] "
					OyaSQL = OyaSQL & "WHERE (((工事番号)= '" & mSqlStr(gtypeSisetuKey.kojiNo) & "') "
					If gtypeSisetuKey.FuzuNo <> "" Then
						OyaSQL = OyaSQL & "AND ((附図対応番号)='" & mSqlStr(gtypeSisetuKey.FuzuNo) & "') "
					Else
						OyaSQL = OyaSQL & "AND ((附図対応番号) IS NULL) "
					End If
					OyaSQL = OyaSQL & "AND ((整理番号１)='" & mSqlStr(gtypeSisetuKey.Seri1) & "') "
					OyaSQL = OyaSQL & "AND ((整理番号２)='" & mSqlStr(gtypeSisetuKey.Seri2) & "') "
					OyaSQL = OyaSQL & "AND ((工種番号)='" & mSqlStr(gsMagoKousyuName(giMagoPos)) & "')"
					OyaSQL = OyaSQL & ") "
					OyaSQL = OyaSQL & "ORDER BY [整理番号３]"
			End Select

			rs = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
			rsOya = gSisetuDB.OpenRecordset(OyaSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

			Dim ci As Integer
			ci = 1
			Do Until rs.EOF = True
				SetuName = ConvStr(rs.Fields(1).Value)
				' A field name ending in full-width Ｃ is a code field. Its column is headed by the
				' field that follows it, whose name is the same without the Ｃ, so the code field
				' itself gets no header here.
				If SetuName.Substring(SetuName.Length - 1) <> "Ｃ" Then
					'要素数が少ない場合、追加する
					If ci > lColmnSu - 2 Then
						DataGridView1.Columns.Add(New Windows.Forms.DataGridViewTextBoxColumn)
					End If

					DataGridView1.Columns(ci).HeaderText = ConvStr(rs.Fields(0).Value)
					DataGridView1.Columns(ci).Visible = True
					ci = ci + 1
				End If
				rs.MoveNext()
			Loop
			'要素数が多い場合、削除する
			For a = DataGridView1.ColumnCount - 1 To ci + 1 Step -1
				DataGridView1.Columns.RemoveAt(a)
			Next
			DataGridView1.Columns(ci).Visible = False

			Dim rowCnt As Integer
			rowCnt = 0
			For i = 1 To DataGridView1.ColumnCount - 1
				DataGridView1.Columns(i).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.NotSet
			Next

			DataGridView1.Rows.Clear()
			While Not rsOya.EOF
				DataGridView1.Rows.Add()

				' rs is walked again from the start for each record, so each row's cells follow
				' the same order as the headers.
				rs.MoveFirst()
				Dim colCnt As Integer
				colCnt = 1
				While Not rs.EOF
					' A name field that was already merged with its code field is skipped without
					' advancing colCnt. This keeps the cells aligned with the headers as long as
					' each Ｃ field comes just before its name field.
					If RetSisetsu_name <> ConvStr(rs.Fields(1).Value) Then
						Dim strCol As String
						strCol = ConvStr(rs.Fields(1).Value)
						If strCol.Substring(strCol.Length - 1) = "Ｃ" Then
							RetSisetsu_name = Mid(strCol, 1, Len(strCol) - 1) ' 施設名
							If Not IsDBNull(rsOya.Fields(strCol).Value) Then
								If Not IsDBNull(rsOya.Fields(RetSisetsu_name).Value) Then
									' A code and its name share one cell, separated by three
									' spaces, for example "012   name". If the code is NULL, the
									' cell is left unset.
									DataGridView1(colCnt, rowCnt).Value = ConvStr(rsOya.Fields(strCol).Value) & Space(3) & ConvStr(rsOya.Fields(RetSisetsu_name).Value)
								Else
									DataGridView1(colCnt, rowCnt).Value = ConvStr(rsOya.Fields(strCol).Value)
								End If
							End If
						Else
							If IsDBNull(rsOya.Fields(strCol).Value) Then
								DataGridView1(colCnt, rowCnt).Value = ""
							Else
								DataGridView1(colCnt, rowCnt).Value = rsOya.Fields(strCol).Value
							End If
						End If
						colCnt = colCnt + 1
					End If
					rs.MoveNext()
				End While


				' The row key is 整理番号２ for children and 整理番号３ for grandchildren. cbDEL and
				' cbShuusei read it back from this last column.
				If giOyaKoFlg = 1 Then
					DataGridView1(DataGridView1.ColumnCount - 1, rowCnt).Value = ConvStr(rsOya.Fields("整理番号２").Value)
				Else
					DataGridView1(DataGridView1.ColumnCount - 1, rowCnt).Value = ConvStr(rsOya.Fields("整理番号３").Value)
				End If
				rsOya.MoveNext()
				rowCnt = rowCnt + 1
			End While
			rs.Close()
			rsOya.Close()
			Call pPrCloseDB()
			Call pSisetuCloseDB()
			' Sizing stays NotSet while the rows are added, and cells are measured only once,
			' after all rows are in.
			For i = 1 To DataGridView1.ColumnCount - 1
				DataGridView1.Columns(i).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
			Next
			mGetKoSisetu = True
		Catch ex As Exception
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("施設一覧表作成(子、孫)でエラーが発生しました。" & ex.Message)
			mGetKoSisetu = False
		Finally
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End Try
	End Function

	Private Function mSqlStr(ByVal strValue As String) As String
		' Doubles each single quote so the value can sit inside a quoted SQL literal: O'Neil
		' becomes O''Neil.
		mSqlStr = Replace(strValue, "'", "''")
	End Function

    Private Sub pbAllSlct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbAllSlct.Click
        Dim row As Integer = 0
        Dim chk As Boolean = False
        ' With no rows there is nothing to tick, and only delete is disabled here.
        If DataGridView1.RowCount = 0 Then
            cbDEL.Enabled = False
            Return
        End If

        ' The button toggles the selection: if any row is unticked, every row is ticked; otherwise
        ' every row is unticked.
        For row = 0 To DataGridView1.RowCount - 1
            If DataGridView1(0, row).Value Is Nothing OrElse Not CBool(DataGridView1(0, row).Value) Then
                chk = True
                Exit For
            End If
        Next

        For row = 0 To DataGridView1.RowCount - 1
            DataGridView1(0, row).Value = chk
        Next

        ' After the toggle, modify and delete are enabled exactly when the rows were set to
        ' ticked.
        If chk = False Then
            cbShuusei.Enabled = False
            cbDEL.Enabled = False
        Else
            cbShuusei.Enabled = True
            cbDEL.Enabled = True
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        '列チェックの処理
        If e.RowIndex > -1 Then
            If DataGridView1(0, e.RowIndex).Value Is Nothing OrElse Not CBool(DataGridView1(0, e.RowIndex).Value) Then
                DataGridView1(0, e.RowIndex).Value = True
            Else
                DataGridView1(0, e.RowIndex).Value = False
            End If

            ' Delete and modify are enabled only while at least one row is ticked.
            cbDEL.Enabled = False
            For row = 0 To DataGridView1.RowCount - 1
                If DataGridView1(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1(0, row).Value) Then
                    cbDEL.Enabled = True
                    Exit For
                End If
            Next
            cbShuusei.Enabled = cbDEL.Enabled

        End If
    End Sub

    Private Sub frmShisetuSelect_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the controls moveF1 and moveF3 horizontally centred in the form whenever it is
        ' resized.
        moveF1.Left = (Me.Width - moveF1.Width) \ 2
        moveF3.Left = (Me.Width - moveF3.Width) \ 2
    End Sub

    ''' <summary>
    ''' Each screen opens the next with ShowDialog after hiding or closing itself, so a screen can be
    ''' asked for again while its own earlier ShowDialog is still waiting further down. Mono refuses to
    ''' show such a form modally again (it stays modal until that ShowDialog returns); a new one is shown.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        ' When this instance is not already modal, it is shown directly. Otherwise a new instance
        ' is shown modally and disposed once it closes.
        If Not Modal Then Return MyBase.ShowDialog()
        Using f As New frmShisetuSelect()
            Return f.ShowDialog()
        End Using
    End Function
End Class
