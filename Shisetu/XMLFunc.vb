' Imports facility data from a folder of comma-separated export files into the local databases,
' counts image records, and provides helpers for serial-number strings and DTD names.
' Save_SisetuXml reads each file and uses its first line as the column list. It keeps only rows
' whose three key columns match gMichiKey(glSisetuCnt) and writes each kept row to gSisetuDB and
' then to gHistoryDB. Along the way it calls ImageCopy to stage drawing files under
' gsAppFPath\TEMP and register them in IMAGE. Get_ChushutuSisetuCntXml applies the same key match
' to count rows, and paths built from file data are checked with IsUnderFolder before anything is
' deleted or copied.
Option Strict Off
Option Explicit On

Imports DAO
Imports System.IO
Imports System.Math
Imports Scripting
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Module XMLFunc
	'
	' 画像タブサイトのイメージファイル数を返します。
	'
	'
	Function ImageGet() As Integer
		
		' Counts IMAGE rows for 工事番号 gsKoji_no(0) whose 種別 is not 3, and returns 0 when the
		' database cannot be opened or no row matches.
		Dim lCnt As Integer
		Dim rs As Recordset
		Dim sSQL As String
		
		lCnt = 0
		
		If Not pSisetuOpenDB() Then
			ImageGet = lCnt
			Exit Function
		End If
		
		sSQL = "SELECT * FROM IMAGE WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
		'種別コード　1:台帳類　2:資料類　3:付図類
		sSQL = sSQL & " AND 種別 <> 3"
		
		rs = gSisetuDB.OpenRecordset(sSQL, RecordsetTypeEnum.dbOpenDynaset)
		If rs.EOF = False Then
			' A DAO dynaset reports RecordCount only for rows visited so far, so MoveLast must run
			' before the count is read.
			rs.MoveLast()
			lCnt = rs.RecordCount
		Else
			lCnt = 0
		End If
		
		Call pSisetuCloseDB()
		
		ImageGet = lCnt
		
	End Function
	
	'
	' 附図タブサイトのイメージファイル数を返します。
	'
	Function IchizuGet() As Integer
		
		' Counts the same way as ImageGet but only rows whose 種別 is 3, so the two results split
		' the IMAGE rows of one 工事番号 between them.
		Dim lCnt As Integer
		Dim rs As Recordset
		Dim sSQL As String
		
		lCnt = 0
		
		If Not pSisetuOpenDB() Then
			IchizuGet = lCnt
			Exit Function
		End If
		
		
		sSQL = "SELECT * FROM IMAGE WHERE 工事番号='" & SqlStr(gsKoji_no(0)) & "'"
		'種別コード　1:台帳類　2:資料類　3:付図類
		sSQL = sSQL & " AND 種別 = 3"

		rs = gSisetuDB.OpenRecordset(sSQL, RecordsetTypeEnum.dbOpenDynaset)
		If rs.EOF = False Then
			rs.MoveLast()
			lCnt = rs.RecordCount
		Else
			lCnt = 0
		End If
		
		Call pSisetuCloseDB()
		
		IchizuGet = lCnt
		
	End Function
	
	
	'
	' XMLファイルにある施設の各表の件数取得
	'
	Function Get_ChushutuSisetuCntXml(ByVal sFileName As String) As Integer
		
		' Reads the file as plain text lines, not as parsed XML, skips the first line and counts
		' lines whose columns giKeyPos1..3 equal Rosen, GenkyuC and SeiriNo1 of
		' gMichiKey(glSisetuCnt); a missing file gives 0.
		Dim FSO2 As New FileSystemObject
		Dim TS2 As TextStream ' TextStream型オブジェクト用変数
		Dim rsData As String
		Dim Ary2() As String
		Dim iCnt, vCharPos As Integer
		Dim BUFF As String
		
		Try
			If Not FSO2.FileExists(sFileName) Then
				Get_ChushutuSisetuCntXml = 0
				Exit Function
			End If
			
			TS2 = FSO2.OpenTextFile(sFileName, IOMode.ForReading, False, Tristate.TristateFalse)
			'' 第1行　項目名　読込み
			BUFF = TS2.ReadLine()
			'' 1行目ヘッド 読捨て
			iCnt = 0
			Do Until TS2.AtEndOfStream = True
				BUFF = TS2.ReadLine()
				' Quotes are stripped and ConvStr applied exactly as in Save_SisetuXml, so both
				' functions compare the same column values.
				BUFF = ConvStr(Replace(BUFF, """", ""))
				Ary2 = Split(BUFF, ",")
				' A line with fewer columns than the largest key position throws, and the Catch
				' turns that into a message and a result of 0.
				If (Ary2(giKeyPos1) = gMichiKey(glSisetuCnt).Rosen) And (Ary2(giKeyPos2) = gMichiKey(glSisetuCnt).GenkyuC) And (Ary2(giKeyPos3) = gMichiKey(glSisetuCnt).SeiriNo1) Then
					iCnt = iCnt + 1
				End If
			Loop 
			TS2.Close()
			'UPGRADE_NOTE: オブジェクト TS2 をクリーンアップ解除します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
			TS2 = Nothing
			
			Get_ChushutuSisetuCntXml = iCnt
			
		Catch ex As Exception
			
			MsgBox("抽出データにおけるある１施設の各表の件数取得でエラーが発生しました。" & vbCrLf & "(XMLFunc:Get_ChushutuSisetuCntXml" & ex.Message & ")", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
			Get_ChushutuSisetuCntXml = 0
			
		End Try
		
	End Function
	
	'
	' イメージID=1:台帳1　2:台帳2　3:台帳3　
	'           4:資料1　5:資料2　6:資料3　7:資料4　8: 図面1
	'
	Function Save_SisetuXml(ByRef sDirName As String) As Integer
		
		' Returns 0 on success, -1 when any of the three databases cannot be opened or an
		' exception occurs, and -2 when the user cancels a prompt.
		Dim FSO1 As New FileSystemObject
		Dim FsoFolder As Scripting.Folder
		Dim FsoFiles As Scripting.Files
		Dim FileName As Scripting.File
		Dim TS1 As TextStream ' TextStream型オブジェクト用変数
		Dim rsData As String
		Dim Ary() As String
		Dim sKomkID As String
		Dim iFlg As Integer
		' A value of 0 saves the row as an extra facility, and 1 deletes existing rows with the
		' same key first; declared once, it starts at 0 and keeps its last value on any row that
		' does not set it.
		Dim iFlgChoice As Short
		' Set to 1 on each header line and cleared after the first matching data row, so the
		' key-based DELETE runs at most once per file and later rows do not delete rows just
		' inserted.
		Dim iFlgCheck As Short
		Dim sKoshu_no, sTableName As String
		Dim iKey As Integer
		Dim i, iCnt, iCnt1, j, K_Cnt As Integer
		Dim rs As Recordset
		Dim iRecCnt As Integer
		Dim sChoiseStr, sChoiseStr1, sMSG As String
		Dim sTexts() As String
		Dim sFuzu, sSei1 As String
		Dim sFPath As String
		Dim V_Cnt As Integer
		Dim CDB As Database
		Dim tmp, keynum As String
		Dim sPath_Zu As String
		Dim sFile_Zu_Gif As String
		Dim lngExistCnt As Integer
		Dim K As Integer
		Dim L_Cnt As Short
		
		Try
			
			If Not pPrOpenDB() Then
				Save_SisetuXml = -1
				Exit Function
			End If
			
			If Not pSisetuOpenDB() Then
				Save_SisetuXml = -1
				Exit Function
			End If
			
			If Not pHistoryOpenDB() Then
				Save_SisetuXml = -1
				Exit Function
			End If
			
			' Each matching row is written in two passes: pass 1 to gSisetuDB, pass 2 to
			' gHistoryDB.
			V_Cnt = 2
			
			iRecCnt = 0
			
			FsoFiles = FSO1.GetFolder(sDirName).Files
			
			For Each FileName In FsoFiles
				'ファイルをオープン
				TS1 = FSO1.OpenTextFile(FileName.Path, IOMode.ForReading, False, Tristate.TristateFalse)
				'sTableName：データベースの表名
				sTableName = Left(FileName.Name, 4)

				iCnt = 0
				Do Until TS1.AtEndOfStream = True
					iCnt = iCnt + 1
					System.Windows.Forms.Application.DoEvents()
					rsData = TS1.ReadLine()
					rsData = ConvStr(Replace(rsData, """", ""))
					Ary = Split(rsData, ",")

					'２行目以降（データ部）の処理を行う
					If iCnt = 1 Then
						iFlgCheck = 1      '選択項目 1;表単位で同じデータファイル存在を確認 2;既存チェックはしない
						' レコードセット抜き出し
						sChoiseStr = "SELECT 工種番号, ＤＢ表名, 親子孫関係フラグ, 入力対象有無フラグ"
						sChoiseStr = sChoiseStr & " FROM hyo"
						sChoiseStr = sChoiseStr & " WHERE 表番号 = '" & SqlStr(sTableName) & "'"
						rs = gprDB.OpenRecordset(sChoiseStr, RecordsetTypeEnum.dbOpenDynaset)
						' Tables whose 入力対象有無フラグ is not 1, and files whose prefix has no row in hyo,
						' get iFlg -1, and all their data rows are skipped.
						If Not rs.EOF AndAlso CInt(rs.Fields(3).Value) = 1 Then
							' Fields are read by position in SELECT order: 工種番号, ＤＢ表名, then
							' 親子孫関係フラグ as iFlg.
							sKoshu_no = ConvStr(rs.Fields(0).Value)
							sTableName = ConvStr(rs.Fields(1).Value)
							iFlg = CInt(rs.Fields(2).Value)
						Else
							sKoshu_no = ""
							sTableName = ""
							iFlg = -1
						End If
						'退避
						rs.Close()
						' sTexts(j) names the column that Ary(j) fills on each data row; a data
						' row shorter than the header makes Ary(j) throw and ends the import with
						' -1.
						ReDim sTexts(0)
						If iFlg <> -1 Then
							For j = 0 To UBound(Ary)
								ReDim Preserve sTexts(j)
								sTexts(j) = Ary(j)
							Next
						End If
					Else
						'施設指定の場合は指定されたに限る --*
						If iFlg = -1 Then
							'＊＊＊この行は該当しない
							'節のある表 節(施設)番号あり
						ElseIf ((Ary(giKeyPos1) = gMichiKey(glSisetuCnt).Rosen) And (Ary(giKeyPos2) = gMichiKey(glSisetuCnt).GenkyuC) And (Ary(giKeyPos3) = gMichiKey(glSisetuCnt).SeiriNo1)) Then
							' Only tables with flag 1, 2 or 3 look for existing rows, matched on
							' 工種番号, 工事番号 and the three key columns.
							If iFlg = 1 Or iFlg = 2 Or iFlg = 3 Then
								'同じ施設があるかをチェック
								iCnt1 = 0
								' 種別が台帳と資料の場合は節があるので同じ施設があるかをチェック()
								' レコードセット抜き出し
								sChoiseStr = "SELECT COUNT(*) FROM " & sTableName
								sChoiseStr = sChoiseStr & " WHERE 工種番号 = '" & SqlStr(sKoshu_no) & "'"
								sChoiseStr = sChoiseStr & " AND 工事番号 = '" & SqlStr(gtypeSisetuKey.kojiNo) & "'"
								sChoiseStr = sChoiseStr & " AND 路線 = '" & SqlStr(Ary(giKeyPos1)) & "'"
								sChoiseStr = sChoiseStr & " AND 現旧区分Ｃ = '" & SqlStr(Ary(giKeyPos2)) & "'"
								sChoiseStr = sChoiseStr & " AND 整理番号１ = '" & SqlStr(Ary(giKeyPos3)) & "'"
								rs = gSisetuDB.OpenRecordset(sChoiseStr, RecordsetTypeEnum.dbOpenDynaset)
								iCnt1 = CInt(rs.Fields(0).Value)
								rs.Close()
								If iCnt1 > 0 Then
									' When PFlgKizonData is nonzero, no prompt appears and the row
									' overwrites; when it is 0, only iFlg 1 tables prompt, and
									' other flags keep the previous iFlgChoice.
									If PFlgKizonData = 0 Then
										If iFlg = 1 Then
											sChoiseStr1 = "同一工事において重複する施設がデータベースに登録済みです。" & vbCr
											sChoiseStr1 = sChoiseStr1 & "別途に保存しますか？" & vbCr & vbCr
											sChoiseStr1 = sChoiseStr1 & "別途に保存する場合は「はい」、上書き保存する場合は「いいえ」、"
											sChoiseStr1 = sChoiseStr1 & "保存しない場合は「ｷｬﾝｾﾙ」をクリックしてください。"

											' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the
											' Yes/No/Cancel button set, which is why those three
											' results are handled; Question only adds the icon.
											Select Case MsgBox(sChoiseStr1, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, "修正元からのデータ選択")
												Case MsgBoxResult.Yes    '別の施設として保存する
													iFlgChoice = 0
												Case MsgBoxResult.No    '上書き保存する
													iFlgChoice = 1
												Case MsgBoxResult.Cancel
													Dim iFile(0) As Integer
													iFile(0) = 1
													''****************************************'
													FileClose(iFile)
													' Cancel closes file number 1 and returns -2 at
													' once, and rows already written by earlier rows or
													' files stay in both databases.
													Save_SisetuXml = -2
													Exit Function
											End Select
										End If
									Else
										iFlgChoice = 1
									End If
								Else
									If PFlgKizonData = 0 Then
										If iFlg = 1 Then
											'同一施設がない場合
											'台帳データの場合
											If gblnDaichouFlg = False Then
												sChoiseStr1 = "この施設データを変更しますか？　この施設データを別施設として利用しますか？" & vbCr & vbCr
												sChoiseStr1 = sChoiseStr1 & "この施設データを変更する場合は「はい」、別施設として利用する場合は「いいえ」、"
												sChoiseStr1 = sChoiseStr1 & "取り消す場合は「ｷｬﾝｾﾙ」をクリックしてください。"

												' Here the buttons have the opposite meaning to the
												' duplicate prompt: Yes overwrites (1) and No saves
												' separately (0); with gblnDaichouFlg set, the row
												' overwrites without asking.
												Select Case MsgBox(sChoiseStr1, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, "修正元からのデータ選択")
													Case MsgBoxResult.Yes
														iFlgChoice = 1
													Case MsgBoxResult.No
														iFlgChoice = 0
													Case MsgBoxResult.Cancel
														Dim iFile(0) As Integer
														iFile(0) = 1
														''****************************************'
														FileClose(iFile)
														Save_SisetuXml = -2
														Exit Function
												End Select
											Else
												iFlgChoice = 1
											End If
										End If
									Else
										iFlgChoice = 1
									End If
								End If
							End If

							For K = 1 To V_Cnt
								'台帳および資料は工事DB更新
								' *** 第１回目は工事DBの更新
								' *** 第２回目は図面照合用DBの更新
								If K = 1 Then
									CDB = gSisetuDB
								Else
									CDB = gHistoryDB

								End If
								' The DELETE runs against the current pass's database, so both
								' databases lose the old rows before the first new row of the file
								' is added.
								If iFlgChoice = 1 And iFlgCheck = 1 Then
									sChoiseStr = "DELETE FROM " & sTableName
									sChoiseStr = sChoiseStr & " WHERE 工種番号 = '" & SqlStr(sKoshu_no) & "'"
									sChoiseStr = sChoiseStr & " AND 工事番号 = '" & SqlStr(gtypeSisetuKey.kojiNo) & "'"
									sChoiseStr = sChoiseStr & " AND 路線 = '" & SqlStr(Ary(giKeyPos1)) & "'"
									sChoiseStr = sChoiseStr & " AND 現旧区分Ｃ = '" & SqlStr(Ary(giKeyPos2)) & "'"
									sChoiseStr = sChoiseStr & " AND 整理番号１ = '" & SqlStr(Ary(giKeyPos3)) & "'"
									CDB.Execute(sChoiseStr)

									'取り込みファイルの図面がある場合は、古い図面を削除してから行う
									If K = 1 AndAlso InStr(sTableName, "図面類") <> 0 Then
										'工事DBのDELETE処理
										sChoiseStr = "DELETE FROM IMAGE"
										' Only pass 1 touches IMAGE, which lives in gSisetuDB; the
										' row is matched with key 3 as both 附図対応番号 and 整理番号１, the
										' same values ImageCopy is given below.
										sChoiseStr = sChoiseStr & " WHERE 工事番号='" & SqlStr(gtypeSisetuKey.kojiNo) & "'"
										sChoiseStr = sChoiseStr & " AND 工種番号='" & SqlStr(sKoshu_no) & "'"
										sChoiseStr = sChoiseStr & " AND 附図対応番号='" & SqlStr(Ary(giKeyPos3)) & "'"
										sChoiseStr = sChoiseStr & " AND 整理番号１='" & SqlStr(Ary(giKeyPos3)) & "'"
										gSisetuDB.Execute(sChoiseStr)

										' ImageCopy names its folder 附図対応番号 & 整理番号１ & kind, and
										' the kind is "1" or "2", so both candidates are removed;
										' for example, key "A1" gives folders "A1A11" and "A1A12".
										For L_Cnt = 1 To 2
											'２名式の場合にファイルがあるため確認削除する
											sPath_Zu = gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & sKoshu_no & "\" & Ary(giKeyPos3) & Ary(giKeyPos3) & CStr(L_Cnt)
											If IsUnderFolder(gsAppFPath & "\TEMP", sPath_Zu) AndAlso FSO1.FolderExists(sPath_Zu) Then
												Dim fsoF As Scripting.Folder
												fsoF = FSO1.GetFolder(sPath_Zu)
												fsoF.Delete(False)
												'UPGRADE_NOTE: オブジェクト fsoF をクリーンアップ解除します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
												fsoF = Nothing
											End If
										Next
									End If
								End If
								'台帳の場合、MakeSeiriNo1を呼び出してもいいが、既存キーがある場合は既存の整理番号１を使用する

								If iFlgChoice = 0 And InStr(sTableName, "図面類") <> 0 Then
								Else
									' A drawing row saved as a separate facility is not inserted
									' at all, and every other case appends one row per pass; the
									' two drawing values are reset so an earlier row's drawing is
									' never copied for this one.
									sFuzu = ""
									sFile_Zu_Gif = ""
									' レコードセット抜き出し
									sChoiseStr = "SELECT * FROM " & sTableName
									' The whole table is opened only to call AddNew, and columns
									' missing from the header keep the table's defaults.
									rs = CDB.OpenRecordset(sChoiseStr, RecordsetTypeEnum.dbOpenDynaset)
									rs.AddNew()
									rs.Fields("工種番号").Value = sKoshu_no
									rs.Fields("工事番号").Value = gtypeSisetuKey.kojiNo
									For j = 0 To UBound(sTexts)
										System.Windows.Forms.Application.DoEvents()
										Select Case sTexts(j)
											Case "イメージ" '--使用停止
											Case "附図対応番号"
												'keyhole --***
												'　　　　　　10行目：区分データで"0"全廃止の時は「 附図対応番号」は「整理番号１」をコピーして挿入
												'　　　　　　　　　区分データで"9"全廃止の時は全て空欄
												'　　　　　　　　　区分データでそれ以外の時でも「附図対応番号」は面倒みない
												'　　　　　　　　　(ｲﾒｰｼﾞの項目コメントを行う時は、それも空欄！)
												'現在は工事DBのヘッダー情報で管理している
											Case "整理番号１"
												' keyhole
												' 新規台帳データの場合新たな番号を作成
												If iFlg = 1 And K = 1 Then
													' The number is chosen in pass 1 and reused in pass
													' 2, so both databases get the same 整理番号１; for
													' tables whose iFlg is not 1, sSei1 is not
													' reassigned and keeps the value set on an earlier
													' row.
													If iFlgChoice = 0 Then
														sSei1 = MakeSeiriNo1(sTableName, sKoshu_no, gtypeSisetuKey.kojiNo)
													Else
														sSei1 = Ary(j)
													End If
													gsDbSavedSeiri1 = sSei1
												End If
												rs.Fields("整理番号１").Value = sSei1

												'台帳登録の時で附図と対応する場合はコピー
												If gblnDaichouFlg = False Then
												Else
													' With gblnDaichouFlg set, 附図対応番号 mirrors the 整理番号１
													' just written.
													rs.Fields("附図対応番号").Value = sSei1
												End If
											Case "図面種別Ｃ", "ファイル名"
												' keyhole 使用しない理由
												Try
													' If this write throws, for example because the
													' column is absent, the error is ignored and sFuzu
													' or sFile_Zu_Gif is left unset for this row.
													rs.Fields(sTexts(j)).Value = Ary(j)
													If sTexts(j) = "図面種別Ｃ" Then
														' 図面種別Ｃ "435" maps to "2" and any other value to
														' "1"; the result becomes the IMAGE 種別 and the
														' staging folder suffix.
														If Ary(j) = "435" Then
															sFuzu = "2"
														Else
															sFuzu = "1"
														End If
													Else
														'キーとなるファイル名
														sFile_Zu_Gif = Ary(j)
													End If
												Catch ex As Exception

												End Try
											Case Else
												' Empty values and unnamed header columns are
												' skipped, leaving the field at its default.
												If Ary(j) <> "" And sTexts(j) <> "" Then
													'年度または年次が入る場合は西暦に整形
													If Right(sTexts(j), 2) = "年度" Or Right(sTexts(j), 2) = "年次" Then
														' The first digit picks an era and the last two
														' digits the year in it, and middle digits are
														' ignored; for example, "345" becomes 昭和45/10/18,
														' which VB6.Format with "yyyy" turns into a
														' four-digit year, while any other first character
														' stores the value unchanged.
														tmp = Left(Ary(j), 1)
														If tmp = "1" Then
															sMSG = "明治"
														ElseIf tmp = "2" Then
															sMSG = "大正"
														ElseIf tmp = "3" Then
															sMSG = "昭和"
														ElseIf tmp = "4" Then
															sMSG = "平成"
														ElseIf tmp = "5" Then
															sMSG = "令和"
														Else
															sMSG = ""
														End If
														If sMSG = "" Then
															sMSG = Ary(j)
														Else
															sMSG = sMSG & Right(Ary(j), 2) & "/10/18"
															sMSG = VB6.Format(sMSG, "yyyy")
														End If
														Try
															rs.Fields(sTexts(j)).Value = sMSG
														Catch ex As Exception

														End Try

													Else
														Try
															rs.Fields(sTexts(j)).Value = Ary(j)
														Catch ex As Exception

														End Try
													End If
												End If

										End Select
									Next j
									' Update commits the new row, and an error here falls to the
									' outer Catch and returns -1.
									rs.Update()
									rs.Close()


									'取り込みファイルの図面がある場合は、新規に図面を取り込む()
									If K = 1 AndAlso InStr(sTableName, "図面類") <> 0 Then
										' The copy needs both 図面種別Ｃ and ファイル名 to have been
										' written; sSei1 is passed as both 整理番号１ and 附図対応番号, and
										' sFuzu as the kind.
										If sFuzu <> "" And sFile_Zu_Gif <> "" Then
											'図面の場合　附図対応番号＝整理番号１なので以下のようにする
											ImageCopy(gtypeSisetuKey.kojiNo, sKoshu_no, sSei1, sSei1, sFuzu, sDirName, sFile_Zu_Gif)
										End If
									End If
								End If
							Next

							'表示件数をセット
							iRecCnt = iRecCnt + 1
							' Progress is matching rows over glRecordMax; for example, 50 of 200
							' shows 25 %.
							frmMsg.lblJoukyou.Text = "処理状況　：　" & VB6.Format((iRecCnt / glRecordMax) * 100, "##0") & " %"
							System.Windows.Forms.Application.DoEvents()
							iFlgCheck = 0
						End If
					End If

				Loop

				TS1.Close()


			Next 
			
			frmMsg.lblJoukyou.Text = "処理状況　：　100 %"
			System.Windows.Forms.Application.DoEvents()
			
			'UPGRADE_NOTE: オブジェクト TS1 をクリーンアップ解除します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
			TS1 = Nothing
			'UPGRADE_NOTE: オブジェクト FsoFiles をクリーンアップ解除します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
			FsoFiles = Nothing
			
			Save_SisetuXml = 0
			
		Catch ex As Exception
			
			' Any exception, such as a short data row, closes file number 1 and returns -1.
			Dim iFile2(0) As Integer
			iFile2(0) = 1
			''****************************************'
			FileClose(iFile2)
			Save_SisetuXml = -1
			
		End Try
		
	End Function
	
	'
	' 文字列を切り出します
	'
	Function AnsMidb(ByVal sStr As String, ByVal lIti As Integer, Optional ByVal lKazu As Integer? = Nothing) As String
		
		' The two-argument MidB call is used when lKazu is Nothing, so callers may omit the
		' length.
		If IsNothing(lKazu) Then
			AnsMidb = VBStrings.MidB(sStr, lIti)
		Else
			AnsMidb = VBStrings.MidB(sStr, lIti, lKazu)
		End If
		
	End Function
	
	'
	' 文字列長を返します。
	'
	Function AnsLenb(ByVal sStr As String) As Integer
		
		AnsLenb = VBStrings.LenB(sStr)
		
	End Function
	
	'
	' ３６進數出力
	'
	Function GetRenStr36(ByRef pInCnt As Integer) As String
		
		Dim XXCnt1, XXCnt2 As Integer
		Dim XXStrCnt1, XXStrCnt2 As String
		
		' Writes pInCnt as two base-36 digits (0–9, then A–Z); for example, 47 gives 47 Mod 36 =
		' 11, which is "B", and Int(47/36) = 1, so the result is "1B". Only 0 to 1295 fit in two
		' digits.
		XXCnt1 = pInCnt Mod 36
		XXCnt2 = Int(pInCnt / 36)
		If XXCnt1 > 9 Then
			XXStrCnt1 = Chr(XXCnt1 + 55) ' 55 = Asc("A")
		Else
			XXStrCnt1 = Trim(Str(XXCnt1))
		End If
		If XXCnt2 > 9 Then
			XXStrCnt2 = Chr(XXCnt2 + 55) ' 55 = Asc("A")
		Else
			XXStrCnt2 = Trim(Str(XXCnt2))
		End If
		GetRenStr36 = XXStrCnt2 & XXStrCnt1
		
	End Function
	
	'
	' ３６進數をintに戻す
	'
	Function GetRenInt36(ByRef pStrCnt As String) As String
		
		Dim iCnt, iCnt1 As Integer
		
		' Reverses GetRenStr36 by reading only the first two characters: "1B" gives 1*36 + (66 -
		' 55) = 47, which is returned as the string "47".
		If IsNumeric(Left(pStrCnt, 1)) Then
			iCnt1 = (Int(CDbl(Left(pStrCnt, 1))) * 36)
		Else
			iCnt1 = Int((Asc(Left(pStrCnt, 1)) - 55) * 36) ' 55 = Asc("A")
		End If
		If IsNumeric(Mid(pStrCnt, 2, 1)) Then
			iCnt = Int(CDbl(Mid(pStrCnt, 2, 1)))
		Else
			iCnt = Int(Asc(Mid(pStrCnt, 2, 1)) - 55) ' 55 = Asc("A")
		End If
		GetRenInt36 = Trim(Str(iCnt1 + iCnt))
		
	End Function
	
	'
	' 連番出力
	'
	Function GetRenStr(ByRef pInCnt As Integer) As String
		
		Dim iCnt1, iCnt As Integer
		Dim rStr As String
		
		
		' Values under 100 become two decimal digits, such as "07"; from 100 upward the tens part
		' becomes a letter, so 123 gives ones 3, tens 12, Chr(12+55) = "C", and the result "C3".
		' Only values up to 359 keep the letter within A–Z.
		If pInCnt >= 100 Then
			iCnt1 = pInCnt Mod 10
			iCnt = (pInCnt - iCnt1) / 10
			iCnt = iCnt + 55 ' 55 = Asc("A")
			rStr = Chr(iCnt) & iCnt1
		Else
			rStr = VB6.Format(pInCnt, "00")
		End If
		
		GetRenStr = rStr
		
	End Function
	
	'
	' 連番出力
	'
	Function GetRenInt(ByRef pStrCnt As String) As String
		
		Dim iCnt1, iCnt As Short
		Dim iInt, iLen As Integer
		Dim rStr As String
		
		
		' Reverses GetRenStr: a numeric string is returned unchanged, and otherwise "C3" gives (67
		' - 55) * 10 + 3 = 123.
		If IsNumeric(pStrCnt) = True Then
			rStr = pStrCnt
		Else
			iInt = Asc(Left(pStrCnt, 1))
			rStr = CStr((iInt - 55) * 10 + CShort(Right(pStrCnt, 1))) ' 55 = Asc("A")
		End If
		
		GetRenInt = rStr
		
	End Function
	
	'
	' イメージファイルをDBパスからTmpへコピーする
	'
	Function ImageCopy(ByRef sKoji_no As String, ByRef sKosh As String, ByRef sSei1 As String, ByRef sFuzu As String, ByRef sKind As String, ByRef sPath As String, ByRef sFile As String) As Boolean
		Dim FSO1 As New FileSystemObject
		Dim F As Scripting.File
		Dim rs As Recordset
		Dim GetImageFile1 As String
		Dim SetImageFile1 As String
		Dim iCnt, lImageCnt, I, CopyFlg As Integer
		Dim sChar As String
		Dim sChoiseStr As String
		
		Dim fsoF As Scripting.Folder
		
		' Copies sPath\IMAGE\sFile into gsAppFPath\TEMP\sKoji_no\sKosh\(sFuzu & sSei1 & sKind) and
		' adds a matching IMAGE row; it returns False without changes when the source lies outside
		' sPath\IMAGE or does not exist.
		GetImageFile1 = sPath & "\IMAGE\" & sFile
		
		ImageCopy = False
		
		If Not IsUnderFolder(sPath & "\IMAGE", GetImageFile1) Then
			Exit Function
		End If
		
		'イメージファイル存在チェック
		If FSO1.FileExists(GetImageFile1) = False Then
			Exit Function
		End If
		
		'Temp/工事番号は無ければ作成する
		sChoiseStr = gsAppFPath & "\TEMP"
		If FSO1.FolderExists(sChoiseStr) = False Then
			FSO1.CreateFolder(sChoiseStr)
		End If
		
		sChoiseStr = sChoiseStr & "\" & sKoji_no
		If FSO1.FolderExists(sChoiseStr) = False Then
			FSO1.CreateFolder(sChoiseStr)
		End If
		
		sChoiseStr = sChoiseStr & "\" & sKosh
		If FSO1.FolderExists(sChoiseStr) = False Then
			FSO1.CreateFolder(sChoiseStr)
		End If
		
		
		sChoiseStr = sChoiseStr & "\" & sFuzu & sSei1 & sKind
		' Windows does not allow ? in folder names, so it is replaced by _ across the path before
		' the containment checks.
		sChoiseStr = ConvStr(Replace(sChoiseStr, "?", "_", , , CompareMethod.Text))
		SetImageFile1 = sChoiseStr & "\" & sFile
		' Both the folder and the target file must stay under TEMP, so keys or file names
		' containing ..\ are refused.
		If Not IsUnderFolder(gsAppFPath & "\TEMP", sChoiseStr) OrElse Not IsUnderFolder(sChoiseStr, SetImageFile1) Then
			Exit Function
		End If
		' The file is then copied with overwrite set to True, replacing an earlier copy that has
		' the same name.
		If FSO1.FolderExists(sChoiseStr) = False Then
			FSO1.CreateFolder(sChoiseStr)
		End If
		
		'イメージファイルをおぼえる(絶対PATH)
		F = FSO1.GetFile(GetImageFile1)
		'イメージファイルをコピー
		F.Copy(SetImageFile1, True)
		F = Nothing
		
		' The row stores the same keys as the folder name, and 種別 is Val(sKind), so "2" stores 2
		' and a non-numeric kind stores 0.
		sChoiseStr = "SELECT * FROM [IMAGE]"
		'台帳用テーブルをレコードセットにセット
		rs = gSisetuDB.OpenRecordset(sChoiseStr, RecordsetTypeEnum.dbOpenDynaset)
		
		With rs
			.AddNew()
			
			.Fields("工事番号").Value = sKoji_no
			.Fields("工種番号").Value = sKosh
			.Fields("附図対応番号").Value = sFuzu
			.Fields("整理番号１").Value = sSei1
			.Fields("種別").Value = Val(sKind)
			.Fields("ファイル名").Value = sFile
			
			.Update()
			.Close()
			
		End With
		'UPGRADE_NOTE: オブジェクト rs をクリーンアップ解除します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
		rs = Nothing
		
		ImageCopy = True

	End Function
	
	'
	' 工事種別からＮＥＴ仕様の工事種別を返す
	'
	Function KojiTypeName(ByRef sIndex_xml As String) As String
		' Maps three index file names, and any other name returns an empty string.
		KojiTypeName = ""
		Select Case sIndex_xml
			Case "INDEX_C.XML"
				KojiTypeName = "一般土木工事"
			Case "INDEX_EC.XML"
				KojiTypeName = "電気通信設備工事"
			Case "INDEX_MC.XML"
				KojiTypeName = "機械設備工事"
		End Select
	End Function

	'
	' index_cXML(区分データ)からDTDファイル名抜き出し
	Function DTDFile(ByRef sIndex_xml As String, ByRef sPath As String) As String

		Dim FSO2 As New FileSystemObject
		Dim TS2 As TextStream ' TextStream型オブジェクト用変数
		Dim BUFF As String
		Dim L2 As Integer
		Dim Ary2() As String

		' This default is returned when no DOCTYPE line is found; a missing file raises an error
		' that this function does not catch.
		DTDFile = "INDE_C04.DTD"
		TS2 = FSO2.OpenTextFile(sPath & "\" & sIndex_xml, IOMode.ForReading, False, Tristate.TristateFalse)
		Do Until TS2.AtEndOfStream = True
			BUFF = TS2.ReadLine()
			If InStr(BUFF, "<!DOCTYPE constdata SYSTEM") Then
				' The prefix including its opening quote is 28 characters long, so L2 + 28 is the
				' first character of the DTD name, and exactly 12 characters are taken;
				' INDE_C04.DTD fits exactly.
				L2 = InStr(BUFF, "<!DOCTYPE constdata SYSTEM """)
				DTDFile = Mid(BUFF, L2 + 28, 12)
				Exit Do
			End If
		Loop
		TS2.Close()
		TS2 = Nothing

	End Function

	'
	' ニュータイプデータ（othrs.xml）からDTDファイル名抜き出し
	Function DTDFile2(ByRef sIndex_xml As String, ByRef sPath As String) As String
		Dim FSO2 As New FileSystemObject
		Dim TS2 As TextStream ' TextStream型オブジェクト用変数
		Dim BUFF As String
		Dim L2 As Integer

		TS2 = FSO2.OpenTextFile(sPath & "\" & sIndex_xml, IOMode.ForReading, False, Tristate.TristateFalse)
		Do Until TS2.AtEndOfStream = True
			BUFF = TS2.ReadLine()
			If InStr(BUFF, "<!DOCTYPE othrsdata SYSTEM") Then
				' "othrsdata" has the same length as "constdata", so the same offset 28 applies,
				' but 11 characters are taken; with no DOCTYPE line the result is Nothing.
				L2 = InStr(BUFF, "<!DOCTYPE othrsdata SYSTEM """)
				DTDFile2 = Mid(BUFF, L2 + 28, 11)
				Exit Do
			End If
		Loop
		TS2.Close()
		TS2 = Nothing

	End Function

	'
	' SQL文字列リテラル用に単一引用符をエスケープします。
	'
	Private Function SqlStr(ByVal sValue As String) As String
		' Doubles each single quote so the value cannot close the '...' literal early; for
		' example, a'b becomes a''b.
		SqlStr = Replace(sValue, "'", "''")
	End Function

	'
	' パスが指定フォルダ配下にあるかを返します。
	'
	Private Function IsUnderFolder(ByVal sBase As String, ByVal sTarget As String) As Boolean
		Try
			' An empty base means the current directory, and GetFullPath resolves .. segments, so
			' TEMP\..\x is judged by where it actually points.
			Dim sFullBase As String = System.IO.Path.GetFullPath(If(sBase = "", ".", sBase))
			' The trailing separator stops a sibling such as C:\TEMP2 from matching the base
			' C:\TEMP.
			If Not sFullBase.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
				sFullBase = sFullBase & System.IO.Path.DirectorySeparatorChar
			End If
			Dim sFullTarget As String = System.IO.Path.GetFullPath(sTarget)
			' The comparison ignores case, and any exception from an invalid path returns False.
			Return sFullTarget.StartsWith(sFullBase, StringComparison.OrdinalIgnoreCase)
		Catch ex As Exception
			Return False
		End Try
	End Function

End Module
