Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Scripting
Imports Microsoft.Office.Interop
''' <summary>
''' Excel output for the road facility reports: summary, list and detail sheets, each page made by
''' copying sheet 1. Also holds helpers for starting and closing Excel, releasing COM objects and
''' quoting SQL literals.
''' </summary>
Module Module4
	Public Const F1FORMAT As String = "f1.xls" '帳票フォーマットファイル
	Public Const TMP As String = "tmp.xls"
	' 関数定義
	Function GetExcelObject(ByRef xlFname As String, ByRef XlApp As Excel.Application, ByRef XlTemp As Excel.Workbook, ByRef XlBook As Excel.Workbook) As Boolean
		' Any runtime error from here to the success return jumps to ErrHandler, which logs
		' through ErrDisp and returns False. XlApp is assigned just below, so a caller that gets
		' False may still hold a running Excel instance in XlApp.
		On Error GoTo ErrHandler
		' Each call starts a new Excel instance. The caller keeps it through the ByRef XlApp and
		' later passes it to CutExcelObject with w_flg True to quit it.
		XlApp = New Excel.Application
		
		'Excelのバージョンを書き込む
		Dim fso As New Scripting.FileSystemObject
		Dim FileName As String
		' The version file goes in the folder given by My.Application.Info.DirectoryPath. ErrDisp
		' writes err_log.txt to the same folder.
		FileName = My.Application.Info.DirectoryPath & "\ExcelVersion.txt"
		
		Dim txtFile As Scripting.TextStream
		
		' Overwrites ExcelVersion.txt in the program folder with the running Excel version on each
		' call. The False argument writes the file as ASCII.
		txtFile = fso.CreateTextFile(FileName, True, False)
		
		' XlApp.Version is written with Write rather than WriteLine, so the file holds just the
		' version text with no line end.
		txtFile.Write(XlApp.Version)
		' The stream is closed before the workbook is opened, so the version file is complete even
		' if the open below fails.
		txtFile.Close()
		
		' xlFname is passed to Excel as given and again to Dir below, so it must name an existing
		' file for the window lookup to find the workbook's window.
		XlTemp = XlApp.Workbooks.Open(xlFname)
		
		' When Open returns a Workbook it is used directly; otherwise its Parent is taken as the
		' workbook.
		If TypeName(XlTemp) = "Workbook" Then 'エクセル97
			XlBook = XlTemp
		Else
			XlBook = XlTemp.Parent
		End If
		' WindowState is set before Visible, so Excel becomes visible in its minimized state.
		XlApp.WindowState = Excel.XlWindowState.xlMinimized
		XlApp.Visible = True
		' Dir gives just the file name of xlFname, which is used to pick the workbook's window.
		' Dir returns "" when the file does not exist.
		XlApp.Parent.Windows(Dir(xlFname)).Visible = True
		' With alerts off, later deletes, saves and closes run without prompts.
		XlApp.DisplayAlerts = False
		
		On Error GoTo 0
		' Return leaves before the ErrHandler label. Without it, execution would fall into the
		' handler and the result would become False.
		Return True
		'-----------------------------------------------------------------------------
ErrHandler: 
		' ErrDisp is given the label "basExcel" and the procedure name, and it records both in
		' err_log.txt.
		Call ErrDisp("basExcel", "GetExcelObject", 2, Err)
		' The result is set by assigning to the function name, because the handler does not use
		' Return.
		GetExcelObject = False
	End Function
	
	
	''' <summary>
	''' With w_flg True, Excel quits. With False it keeps running and only the .NET references are
	''' dropped. Setting a variable to Nothing does not release its COM object at once; that happens
	''' when the runtime finalizes it.
	''' </summary>
	Function CutExcelObject(ByRef w_flg As Boolean, ByRef XlApp As Excel.Application, ByRef XlTemp As Excel.Workbook, ByRef XlBook As Excel.Workbook)
		' An error from Quit jumps to ErrHandler before the Nothing assignments. The references
		' then stay set when False comes back.
		On Error GoTo ErrHandler
		If w_flg = True Then
			' If GetExcelObject turned DisplayAlerts off, Quit closes Excel without asking about
			' unsaved workbooks.
			XlApp.Quit()
		End If
		XlTemp = Nothing
		XlBook = Nothing
		XlApp = Nothing
		
		On Error GoTo 0
		' CutExcelObject declares no return type, so its result is an Object holding True or
		' False.
		Return True
		'-----------------------------------------------------------------------------
ErrHandler: 
		Call ErrDisp("basExcel", "CutExcelObject", 2, Err)
		CutExcelObject = False
	End Function
	
	''' <summary>
	''' Writes one line to err_log.txt in the program folder. OpenMode.Output truncates the file, so
	''' it holds only the latest entry. File number 1 is used directly, so it must not be open
	''' elsewhere at the time.
	''' </summary>
	Function ErrDisp(ByRef frmName As String, ByRef funcName As String, ByRef DBflg As Short, ByRef werr As Object)
		Dim strMSG As String
		
		Dim Fn As Integer
		Fn = 1
		FileOpen(Fn, My.Application.Info.DirectoryPath & "\err_log.txt", OpenMode.Output)
		' Both arguments are written on one line, followed by a line end. Because the file was
		' opened for Output, this line replaces anything the file held.
		PrintLine(Fn, frmName, " " & funcName & " " & strMSG)
		' FileClose frees file number 1, so the next ErrDisp call can open it again.
		FileClose(Fn)
	End Function
	
	''' <summary>
	''' Counts RsDat2 rows by 工事区分: iCnt1 for 新設, iCnt2 for 改良, iCnt3 for 撤去. Any other value is not
	''' counted. RsDat2 must hold at least one row, since MoveFirst on an empty recordset raises an
	''' error; callers test EOF first. The recordset is left at EOF.
	''' </summary>
	Sub Total_Soukatu1(ByVal stable As String, ByVal RsDat2 As DAO.Recordset, ByRef sSisetu As String, ByRef iCnt1 As Integer, ByRef iCnt2 As Integer, ByRef iCnt3 As Integer)
		Dim Rs As DAO.Recordset
		Dim strSQL As String
		
		' The counters are ByRef outputs and are reset on entry. A caller that reuses the same
		' three variables for several tables gets each table's counts alone.
		iCnt1 = 0
		iCnt2 = 0
		iCnt3 = 0
		
		RsDat2.MoveFirst()
		Do Until RsDat2.EOF
			' The converted 工事区分 must equal one of the three labels exactly. Example: rows 新設, 撤去,
			' 新設 and 改良 give iCnt1 2, iCnt2 1 and iCnt3 1.
			Select Case ConvStr(RsDat2.Fields("工事区分").Value)
				Case "新設"
					iCnt1 = iCnt1 + 1
				Case "改良"
					iCnt2 = iCnt2 + 1
				Case "撤去"
					iCnt3 = iCnt3 + 1
			End Select
			RsDat2.MoveNext()
		Loop 
		' テーブルに対応する " 施設名 "　取得
		sSisetu = ""
		' The komoku lookup runs only when something was counted; otherwise sSisetu stays "". Only
		' the first of the DISTINCT 施設名 rows is used.
		If iCnt1 > 0 Or iCnt2 > 0 Or iCnt3 > 0 Then
			strSQL = "SELECT DISTINCT [施設名] FROM [komoku]"
			strSQL = strSQL & " WHERE [ＤＢ表名]='" & EscSql(stable) & "'"
			' komoku is read through gprDB. The counted rows come from whatever database RsDat2
			' was opened on; the callers in this module open those on gSisetuDB.
			Rs = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
			If Not Rs.EOF Then
				Rs.MoveFirst()
				If Not IsDBNull(Rs.Fields(0).Value) Then
					sSisetu = ConvStr(Rs.Fields(0).Value)
				End If
			End If
			' Rs is opened and closed only inside this branch, so nothing is left open when
			' nothing was counted.
			Rs.Close()
		End If
	End Sub
	
	'''''''''''''''''''''''''''''''''''''Sub 下表名作成'''''''''''''''''''''''''''''''''''''
	'''原因:帳票入力時の施設選択でCを含まない（項目番号の下３桁が"***"ではない）下表を選択すると
	'''取得データがない場合があるため
	Sub pGetKoHyoTable(ByVal prDB As DAO.Database, ByVal stable As String, ByVal sKousyu As String)
		Dim Rs As DAO.Recordset
		Dim sSQL As String
		Dim iCnt As Integer
		
		' Selects hyo rows whose 親ＤＢ表名 is the given table and whose 工種番号 matches. 親子孫関係フラグ must be
		' '2' and 入力対象有無フラグ '1', both written as text literals in the SQL.
		sSQL = "SELECT ＤＢ表名, 表示施設名, 工種名 "
		sSQL = sSQL & "FROM hyo "
		sSQL = sSQL & "WHERE ((親ＤＢ表名 = '" & EscSql(stable) & "' )"
		sSQL = sSQL & "AND (工種番号 = '" & EscSql(sKousyu) & "' )"
		sSQL = sSQL & "AND (親子孫関係フラグ = '2' )"
		sSQL = sSQL & "AND ((入力対象有無フラグ)= '1' )) "
		' ORDER BY 表示順 fixes the order in which callers visit the child tables, and so the order
		' of their rows and sheets in every report.
		sSQL = sSQL & "ORDER BY (表示順)"
		
		Rs = prDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		' giKoTableSu and the four gsKo arrays are module-wide state that callers read after this
		' returns. They are cleared first, so a table with no children leaves no names from an
		' earlier call.
		giKoTableSu = 0
		Erase gsKoTableName
		Erase gsKoSisetuName
		Erase gsKoKousyuName
		Erase gsKoKousyu
		iCnt = 0
		
		' A dynaset's RecordCount is complete only after moving to the last record, so MoveLast
		' must come before reading it. On an empty result the move is skipped and the count is 0.
		If Not Rs.EOF Then
			Rs.MoveLast()
		End If
		
		giKoTableSu = Rs.RecordCount
		' With no rows the arrays stay erased and the count is 0, so the callers' For 0 To
		' giKoTableSu - 1 loops run zero times.
		If giKoTableSu = 0 Then
			Rs.Close()
			Exit Sub
		End If
		
		' After MoveLast the cursor is at the last row, so it must return to the first row before
		' the copy loop or only one row would be read.
		Rs.MoveFirst()
		' Each array gets one slot per row, indexes 0 to giKoTableSu - 1. iCnt walks them in step
		' with the recordset.
		ReDim gsKoTableName(giKoTableSu - 1)
		ReDim gsKoSisetuName(giKoTableSu - 1)
		ReDim gsKoKousyuName(giKoTableSu - 1)
		ReDim gsKoKousyu(giKoTableSu - 1)
		Do Until Rs.EOF
			' Fields are read by position in the SELECT order: 0 is ＤＢ表名, 1 is 表示施設名 and 2 is 工種名.
			gsKoTableName(iCnt) = ConvStr(Rs.Fields(0).Value)
			gsKoSisetuName(iCnt) = ConvStr(Rs.Fields(1).Value)
			' gsKoKousyuName receives the 工種番号 passed in, the same for every row, while gsKoKousyu
			' receives the 工種名 column. Later queries filter [工種番号] with gsKoKousyuName.
			gsKoKousyuName(iCnt) = sKousyu
			gsKoKousyu(iCnt) = ConvStr(Rs.Fields(2).Value)
			Rs.MoveNext()
			iCnt = iCnt + 1
		Loop 
		Rs.Close()
		
	End Sub
	
	'''''''''''''''''''''''''''''''''''''Sub 孫表名作成'''''''''''''''''''''''''''''''''''''
	'''原因:下表と同じ
	Sub pGetMagoHyoTable(ByVal prDB As DAO.Database, ByVal stable As String, ByVal sKousyu As String)
		Dim Rs As DAO.Recordset
		Dim sSQL As String
		Dim iCnt As Integer
		
		' Same shape as pGetKoHyoTable, but the given table is matched against 子ＤＢ表名 and the
		' relation flag is '3'. Results go to giMagoTableSu and the gsMago arrays.
		sSQL = "SELECT ＤＢ表名, 表示施設名, 工種名 "
		sSQL = sSQL & "FROM hyo "
		sSQL = sSQL & "WHERE ((子ＤＢ表名 = '" & EscSql(stable) & "' ) "
		sSQL = sSQL & "AND (工種番号 = '" & EscSql(sKousyu) & "' ) "
		sSQL = sSQL & "AND (親子孫関係フラグ = '3' ) "
		sSQL = sSQL & "AND ((入力対象有無フラグ)= '1' )) "
		sSQL = sSQL & "ORDER BY (表示順)"
		
		Rs = prDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		' Clearing first stops a child with no grandchildren from reusing the previous child's
		' list, since callers loop from 0 to giMagoTableSu - 1.
		giMagoTableSu = 0
		Erase gsMagoTableName
		Erase gsMagoSisetuName
		Erase gsMagoKousyuName
		Erase gsMagoKousyu
		iCnt = 0
		If Not Rs.EOF Then
			Rs.MoveLast()
		End If
		
		' RecordCount is read after MoveLast, as in pGetKoHyoTable, so it counts every matching
		' row.
		giMagoTableSu = Rs.RecordCount
		If giMagoTableSu = 0 Then
			Rs.Close()
			Exit Sub
		End If
		
		' Rewinds from the last row, so the copy loop starts at index 0 with the first row in 表示順.
		Rs.MoveFirst()
		ReDim gsMagoTableName(giMagoTableSu - 1)
		ReDim gsMagoSisetuName(giMagoTableSu - 1)
		ReDim gsMagoKousyuName(giMagoTableSu - 1)
		ReDim gsMagoKousyu(giMagoTableSu - 1)
		Do Until Rs.EOF
			gsMagoTableName(iCnt) = ConvStr(Rs.Fields(0).Value)
			gsMagoSisetuName(iCnt) = ConvStr(Rs.Fields(1).Value)
			' Callers pass gsKoKousyuName here, which itself came from the parent's 工種番号. So
			' parent, child and grandchild queries all filter on the same 工種番号 string.
			gsMagoKousyuName(iCnt) = sKousyu
			gsMagoKousyu(iCnt) = ConvStr(Rs.Fields(2).Value)
			Rs.MoveNext()
			iCnt = iCnt + 1
		Loop 
		Rs.Close()
		
	End Sub
	
	'OYA表用
	Sub pChkFieldsOya(ByVal RsDat2 As DAO.Recordset, ByRef strFileds() As String, ByVal sDbName As String)
		Dim i, j, k As Short
		' strBuf uses slots 1 to 9, and slot 0 stays empty. Slots 1 to 5 map one to one onto
		' strFileds(1) to (5). strFileds(6) is chosen from strBuf 6 or 7, and strFileds(7) from
		' strBuf 8 or 9.
		Dim strBuf(9) As String
		Dim sSQL As String
		Dim RsKmk As DAO.Recordset
		'フィールドのチェック
		
		'名称欄出力項目フラグを取得するSQLを発行しRecordsetに保存する
		sSQL = "SELECT 名称欄出力項目フラグ FROM hyo WHERE [ＤＢ表名] = '" & EscSql(sDbName) & "'"
		
		' hyo must hold a row for sDbName with a non-Null flag. Reading Fields(0) on an empty
		' result, or CInt on Null, raises an error.
		RsKmk = gprDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		' A flag other than 1, 2 or 3 leaves strBuf(2) as Nothing. That compares equal only to an
		' empty name, so slot 2 ends up "".
		Select Case CInt(RsKmk.Fields(0).Value)
			Case 1
				strBuf(2) = "名称"
			Case 2
				strBuf(2) = "市区町村"
			Case 3
				strBuf(2) = "市区町村自"
		End Select
		
		strBuf(1) = "附図対応番号"
		strBuf(3) = "工事区分"
		strBuf(4) = "路線"
		strBuf(5) = "現旧区分"
		strBuf(6) = "百米標自"
		strBuf(7) = "百米標"
		strBuf(8) = "距離自"
		strBuf(9) = "距離"
		' strFileds needs an upper bound of at least 7, and every caller in this module passes an
		' array declared (7). All seven slots are cleared, so a column missing here leaves ""
		' rather than a name found for an earlier table.
		For i = 1 To 7
			strFileds(i) = ""
		Next 
		
		' For each of slots 1 to 5, k becomes 1 when some field of RsDat2 has exactly that name.
		' The slot then receives the name, and SetF1TextItiran reads the column by it.
		For i = 1 To 5
			k = 0
			' DAO Fields are indexed from 0, so the 1-based j is read at j - 1.
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(i) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(i) = strBuf(i)
			End If
		Next 
		
		' k is reset here because the loops above may have left it at 1, which would wrongly pick
		' the 百米標自 column.
		k = 0
		For j = 1 To RsDat2.Fields.Count
			If RsDat2.Fields(j - 1).Name = strBuf(6) Then
				k = 1
				Exit For
			End If
		Next 
		' The "自" column wins when both exist; the plain column is searched only when it is
		' absent. k is still 0 in the Else branch, so it can be reused there.
		If k = 1 Then
			strFileds(6) = strBuf(6)
		Else
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(7) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(6) = strBuf(7)
			End If
		End If
		
		' k is reset again before the 距離 pair, for the same reason as above.
		k = 0
		For j = 1 To RsDat2.Fields.Count
			If RsDat2.Fields(j - 1).Name = strBuf(8) Then
				k = 1
				Exit For
			End If
		Next 
		If k = 1 Then
			strFileds(7) = strBuf(8)
		Else
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(9) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(7) = strBuf(9)
			End If
		End If
		' RsKmk was only needed for the flag and is closed once the slots are set.
		RsKmk.Close()
	End Sub
	
	''' <summary>
	''' Same slots as pChkFieldsOya, except slot 2 is always the 名称 column.
	''' </summary>
	Sub pChkFields(ByVal RsDat2 As DAO.Recordset, ByRef strFileds() As String)
		Dim i, j, k As Short
		Dim strBuf(9) As String
		'フィールドのチェック
		
		strBuf(1) = "附図対応番号"
		strBuf(2) = "名称"
		strBuf(3) = "工事区分"
		strBuf(4) = "路線"
		strBuf(5) = "現旧区分"
		strBuf(6) = "百米標自"
		strBuf(7) = "百米標"
		strBuf(8) = "距離自"
		strBuf(9) = "距離"
		' As in pChkFieldsOya, strFileds needs indexes up to 7, and all seven are cleared before
		' searching.
		For i = 1 To 7
			strFileds(i) = ""
		Next 
		
		' Only RsDat2's field names are read and no query runs, so callers can call this once per
		' row.
		For i = 1 To 5
			k = 0
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(i) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(i) = strBuf(i)
			End If
		Next 
		
		' k is reset before the 百米標 pair, because the slot loop may have left it at 1.
		k = 0
		For j = 1 To RsDat2.Fields.Count
			If RsDat2.Fields(j - 1).Name = strBuf(6) Then
				k = 1
				Exit For
			End If
		Next 
		If k = 1 Then
			strFileds(6) = strBuf(6)
		Else
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(7) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(6) = strBuf(7)
			End If
		End If
		
		k = 0
		For j = 1 To RsDat2.Fields.Count
			If RsDat2.Fields(j - 1).Name = strBuf(8) Then
				k = 1
				Exit For
			End If
		Next 
		If k = 1 Then
			strFileds(7) = strBuf(8)
		Else
			For j = 1 To RsDat2.Fields.Count
				If RsDat2.Fields(j - 1).Name = strBuf(9) Then
					k = 1
					Exit For
				End If
			Next 
			If k = 1 Then
				strFileds(7) = strBuf(9)
			End If
		End If
	End Sub
	
	'一覧表シートへ施設名称を書き込む
	Sub SetF1TextItiran(ByVal RsDat2 As DAO.Recordset, ByRef xlsheet As Excel.Worksheet, ByVal strfields() As String, ByVal intRec As Integer, ByVal sShisetuName As String)
		Dim xlCell As Excel.Range
		
		Try
			'施設名称
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(12).Col) & gtypeItiranRC(12).Row + intRec)
			' The facility name comes from the caller's table list, such as gsOyaSisetuName, not
			' from the record, so every row of one table shows the same name.
			xlCell.Value = sShisetuName
			ReleaseCOMObject(xlCell)
			
			' Each field cell is set to "" first, so it stays blank when its slot is "" (column
			' absent) or the value is Null.
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(4).Col) & gtypeItiranRC(4).Row + intRec)
			xlCell.Value = ""
			If Len(strfields(1)) > 0 Then
				' The column is looked up by the name in the slot. Slot 1 holds 附図対応番号 when the
				' table has that column.
				If Not IsDBNull(RsDat2.Fields(strfields(1)).Value) Then
					xlCell.Value = RsDat2.Fields(strfields(1)).Value
				End If
			End If
			ReleaseCOMObject(xlCell)
			'項番
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(5).Col) & gtypeItiranRC(5).Row + intRec)
			xlCell.Value = ""
			' Slot 2 holds whichever name column pChkFieldsOya or pChkFields chose for the table.
			If Len(strfields(2)) > 0 Then
				If Not IsDBNull(RsDat2.Fields(strfields(2)).Value) Then
					xlCell.Value = RsDat2.Fields(strfields(2)).Value
				End If
			End If
			ReleaseCOMObject(xlCell)
			
			' Exactly one of the three columns gets "○". For any other 工事区分 no cell is taken, and
			' releasing the unassigned xlCell does nothing because ReleaseCOMObject ignores
			' Nothing.
			If Len(strfields(3)) > 0 Then
				If Not IsDBNull(RsDat2.Fields(strfields(3)).Value) Then
					' CStr gives the 工事区分 text, which must equal one of the three labels exactly
					' to be marked.
					Select Case CStr(RsDat2.Fields(strfields(3)).Value)
						Case "新設"
							'新設区分
							xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(6).Col) & gtypeItiranRC(6).Row + intRec)
							xlCell.Value = "○"
						Case "改良"
							'改良区分
							xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(7).Col) & gtypeItiranRC(7).Row + intRec)
							xlCell.Value = "○"
						Case "撤去"
							'撤去区分
							xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(8).Col) & gtypeItiranRC(8).Row + intRec)
							xlCell.Value = "○"
					End Select
					
					ReleaseCOMObject(xlCell)
				End If
			End If
			
			'路線番号
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(9).Col) & gtypeItiranRC(9).Row + intRec)
			xlCell.Value = ""
			If Len(strfields(4)) > 0 Then
				If Not IsDBNull(RsDat2.Fields(strfields(4)).Value) Then
					' Numeric route values go through CShort and format "0", so "007" prints as
					' "7"; text routes print as stored. A number outside the Short range throws
					' and ends the row.
					If IsNumeric(RsDat2.Fields(strfields(4)).Value) Then
						xlCell.Value = VB6.Format(CShort(RsDat2.Fields(strfields(4)).Value), "0")
					Else
						xlCell.Value = RsDat2.Fields(strfields(4)).Value
					End If
				End If
			End If
			ReleaseCOMObject(xlCell)
			
			'現旧区分
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(10).Col) & gtypeItiranRC(10).Row + intRec)
			xlCell.Value = ""
			If Len(strfields(5)) > 0 Then
				If Not IsDBNull(RsDat2.Fields(strfields(5)).Value) Then
					xlCell.Value = RsDat2.Fields(strfields(5)).Value
				End If
			End If
			ReleaseCOMObject(xlCell)
			
			'起点(自)
			xlCell = xlsheet.Range(ConvertToLetter(gtypeItiranRC(11).Col) & gtypeItiranRC(11).Row + intRec)
			' The cell is written only when both columns exist and neither value is Null. Example:
			' 12.3 and 5 print as "12.3kp+05m"; 12.3 and -5 print as "12.3kp-05m".
			If Len(strfields(6)) > 0 And Len(strfields(7)) > 0 Then
				If Not IsDBNull(RsDat2.Fields(strfields(6)).Value) And _
				Not IsDBNull(RsDat2.Fields(strfields(7)).Value) Then
					xlCell.Value = VB6.Format(RsDat2.Fields(strfields(6)).Value, "0.0") & "kp" & VB6.Format(RsDat2.Fields(strfields(7)).Value, "+00;-00") & "m"
				End If
			End If
			ReleaseCOMObject(xlCell)
			
		Catch ex As Exception
			
		Finally
			ReleaseCOMObject(xlCell)
		End Try
		
	End Sub
	
	'***********************************************************************************
	'総括表ページ挿入関数
	'***********************************************************************************
	
	Public Sub InsertPageSoukatsu(ByRef xlSheets As Excel.Sheets)
		Dim xlsheet1 As Excel.Worksheet
		Dim xlsheet2 As Excel.Worksheet
		Dim xlPages As Excel.PageSetup
		
		' Sheet 1 is the template. Every summary page is a copy of it, so anything written on
		' sheet 1 would appear on all later copies.
		xlsheet1 = xlSheets.Item(1)
		xlsheet2 = xlSheets.Item(xlSheets.Count)
		
		' Copy with only the After argument places the new sheet after the current last sheet, so
		' the copy becomes the last sheet.
		xlsheet1.Copy(, xlsheet2)
		
		ReleaseCOMObject(xlsheet2)
		
		' Reading the last index again picks up the new copy. Callers also take Item(Count)
		' afterwards to write on it.
		xlsheet1 = xlSheets.Item(xlSheets.Count)
		
		xlPages = xlsheet1.PageSetup
		' &14 sets 14-point text and &D prints the current date. Margin values are in points.
		xlPages.CenterHeader = "&14道路施設基本データ総括表&R&D"
		xlPages.RightFooter = "&RVer." & gAppVer
		xlPages.RightMargin = 0.01
		xlPages.BottomMargin = 0.4
		ReleaseCOMObject(xlPages)
		
		ReleaseCOMObject(xlsheet1)
		
	End Sub
	
	'***********************************************************************************
	'一覧表ページ挿入関数
	'***********************************************************************************
	
	Public Sub InsertPageItiran(ByRef xlsheets As Excel.Sheets)
		Dim xlsheet1 As Excel.Worksheet
		Dim xlsheet2 As Excel.Worksheet
		Dim xlPages As Excel.PageSetup
		
		' Works like InsertPageSoukatsu, copying sheet 1 after the last sheet; only the header
		' title differs.
		xlsheet1 = xlsheets.Item(1)
		xlsheet2 = xlsheets.Item(xlsheets.Count)
		
		xlsheet1.Copy(, xlsheet2)
		
		ReleaseCOMObject(xlsheet2)
		
		xlsheet1 = xlsheets.Item(xlsheets.Count)
		
		xlPages = xlsheet1.PageSetup
		xlPages.CenterHeader = "&14道路施設基本データ一覧表&R&D"
		xlPages.RightFooter = "&RVer." & gAppVer
		xlPages.RightMargin = 0.01
		xlPages.BottomMargin = 0.4
		ReleaseCOMObject(xlPages)
		
		ReleaseCOMObject(xlsheet1)
		
	End Sub
	
	'***********************************************************************************
	'総括表出力関数
	'***********************************************************************************
	
	Function Makesheet_Soukatu(ByRef objBook As Excel.Workbook, ByRef intPage As Integer) As Boolean
		Dim xlRange As Excel.Range
		Dim objsheet As Excel.Worksheet
		Dim sSisetuName As String
		Dim RsKoji As DAO.Recordset
		Dim RsDat1 As DAO.Recordset
		Dim RsDat2 As DAO.Recordset
		Dim RsDat3 As DAO.Recordset
		Dim strSQL As String
		Dim i As Integer
		Dim j As Integer
		Dim icol1 As Integer
		Dim icol2 As Integer
		Dim icol3 As Integer
		Dim k As Integer
		Dim m As Integer
		Dim n As Integer
		Dim intLines As Integer
		
		Dim xlWorkSheets As Excel.Sheets
		' Worksheets includes the template, so Count is at least 1, and after each insert
		' Item(Count) is the newest copy.
		xlWorkSheets = objBook.Worksheets
		
		Try
			
			Dim iMaxPage As Integer
			Dim iMaxLine As Short
			' 252 caps the sheet count, and 24 rows are written per sheet before a new one is
			' inserted. Reaching the cap returns True, the same as a normal finish.
			iMaxPage = 252
			iMaxLine = 24
			
			'工事の数だけループ
			For i = 0 To giChkCnt - 1
				'A3新規シート挿入(1ページ)
				InsertPageSoukatsu(xlWorkSheets)
				' intPage is ByRef and counts sheets added across every report the caller runs
				' into the same book, so the cap applies to that running total.
				intPage = intPage + 1
				If intPage >= iMaxPage Then
					Makesheet_Soukatu = True
					Exit Function
				End If
				
				'総括表名称
				objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
				'工事
				strSQL = "SELECT [工事年度],[工事名称],[発注者名],[請負会社名],[請負責任者名],[工事番号],[請負者電話番号]"
				strSQL = strSQL & " FROM [KOJI]"
				strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(i)) & "'"
				strSQL = strSQL & " AND [工事年度]='" & EscSql(gsKoji_year(i)) & "'"
				
				RsKoji = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
				
				' With no KOJI row, the work's sheet stays a bare template copy and none of its
				' facility tables are read.
				If Not RsKoji.EOF Then
					RsKoji.MoveFirst()
					For k = 1 To 7
						'工事の一部情報書き込み
						xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(k).Col) & CStr(gtypeSoukatuRC(k).Row))
						If IsDBNull(RsKoji.Fields(k - 1).Value) Then
							xlRange.Value = ""
						Else
							xlRange.Value = ConvStr(RsKoji.Fields(k - 1).Value)
						End If
						ReleaseCOMObject(xlRange)
					Next 
					'施設毎の処理
					
					'------------------------
					'施設毎のDB生成・書込は、
					'レコード数を持つ子表を横断的に調査し、
					'工種名を取得し、上下表に対応する表
					'名称を取得して行う。
					'----------------------------
					
					intLines = 0
					' intLines is the 0-based output row on the current sheet. Parent, child and
					' grandchild rows share it, so each parent row is followed by its own child
					' and grandchild rows.
					For j = 0 To giOyaTableSu - 1
						' Parent tables are filtered by 工事番号 and the parent's 工種番号 from
						' gsOyaKousyuName.
						strSQL = "SELECT * FROM " & gsOyaTableName(j)
						strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(i)) & "'"
						strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(j)) & "'"
						RsDat1 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						
						If Not RsDat1.EOF Then
							' The counts cover all of RsDat1, which is filtered by 工事番号 and the
							' parent 工種番号.
							Call Total_Soukatu1(gsOyaTableName(j), RsDat1, sSisetuName, icol1, icol2, icol3)
							If icol1 > 0 Or icol2 > 0 Or icol3 > 0 Then
							Else
								' A parent table with nothing counted writes no row. The jump
								' still lands before the child lookup, so its child and grandchild
								' tables are counted. If RsDat1 has no rows at all, its children
								' are not examined.
								GoTo nextOya
							End If
							' On a full sheet a new copy is inserted and the seven KOJI fields are
							' written again, so each sheet carries the work header.
							If intLines >= iMaxLine Then
								'2ページ目
								InsertPageSoukatsu(xlWorkSheets)
								intPage = intPage + 1
								'KOJI Table 再計算
								RsKoji.MoveFirst()
								objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
								For m = 1 To 7
									xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(m).Col) & CStr(gtypeSoukatuRC(m).Row))
									If IsDBNull(RsKoji.Fields(m - 1).Value) Then
										xlRange.Value = ""
									Else
										xlRange.Value = RsKoji.Fields(m - 1)
									End If
									ReleaseCOMObject(xlRange)
								Next 
								intLines = 0
							End If
							
							'施設名称
							xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(8).Col) & CStr(gtypeSoukatuRC(8).Row + intLines))
							xlRange.Value = sSisetuName
							ReleaseCOMObject(xlRange)
							'新設
							If icol1 > 0 Then
								xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(9).Col) & CStr(gtypeSoukatuRC(9).Row + intLines))
								' A zero count leaves its cell blank rather than showing 0.
								xlRange.Value = ConvStr(icol1)
								ReleaseCOMObject(xlRange)
							End If
							'改良
							If icol2 > 0 Then
								xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(10).Col) & CStr(gtypeSoukatuRC(10).Row + intLines))
								xlRange.Value = ConvStr(icol2)
								ReleaseCOMObject(xlRange)
							End If
							'撤去
							If icol3 > 0 Then
								xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(11).Col) & CStr(gtypeSoukatuRC(11).Row + intLines))
								xlRange.Value = ConvStr(icol3)
								ReleaseCOMObject(xlRange)
							End If
							'合計
							xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(12).Col) & CStr(gtypeSoukatuRC(12).Row + intLines))
							' The total is always written, and since some count is above zero here
							' it is at least 1. Example: 3, 0 and 1 give "4".
							xlRange.Value = CStr(icol1 + icol2 + icol3)
							ReleaseCOMObject(xlRange)
							intLines = intLines + 1
							
nextOya: 
							
							' The child list is rebuilt for every parent table, replacing the gsKo
							' arrays. The k loop below reads them before anything else changes
							' them.
							pGetKoHyoTable(gprDB, gsOyaTableName(j), gsOyaKousyuName(j))
							
							For k = 0 To giKoTableSu - 1
								' The grandchild list for child k is loaded before the child is
								' queried, and the n loop inside uses it.
								pGetMagoHyoTable(gprDB, gsKoTableName(k), gsKoKousyuName(k))
								' Child and grandchild tables are filtered only by 工事番号. Every row
								' of the work in those tables is counted, whatever its 附図対応番号 or
								' 整理番号.
								strSQL = "SELECT * FROM " & gsKoTableName(k)
								strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(i)) & "'"
								RsDat2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
								
								If Not RsDat2.EOF Then
									' sSisetuName and the three counters are reused, so the
									' parent's values are overwritten only after they have been
									' written to the sheet.
									Call Total_Soukatu1(gsKoTableName(k), RsDat2, sSisetuName, icol1, icol2, icol3)
									If icol1 > 0 Or icol2 > 0 Or icol3 > 0 Then
									Else
										GoTo nextKo
									End If
									If intLines >= iMaxLine Then
										'2ページ目
										InsertPageSoukatsu(xlWorkSheets)
										intPage = intPage + 1
										'KOJI Table 再計算
										RsKoji.MoveFirst()
										objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
										For m = 1 To 7
											xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(m).Col) & CStr(gtypeSoukatuRC(m).Row))
											If IsDBNull(RsKoji.Fields(m - 1).Value) Then
												xlRange.Value = ""
											Else
												xlRange.Value = ConvStr(RsKoji.Fields(m - 1).Value)
											End If
											ReleaseCOMObject(xlRange)
										Next 
										intLines = 0
									End If
									
									'施設名称
									xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(8).Col) & CStr(gtypeSoukatuRC(8).Row + intLines))
									xlRange.Value = sSisetuName
									ReleaseCOMObject(xlRange)
									'新設
									If icol1 > 0 Then
										xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(9).Col) & CStr(gtypeSoukatuRC(9).Row + intLines))
										xlRange.Value = ConvStr(icol1)
										ReleaseCOMObject(xlRange)
									End If
									'改良
									If icol2 > 0 Then
										xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(10).Col) & CStr(gtypeSoukatuRC(10).Row + intLines))
										xlRange.Value = ConvStr(icol2)
										ReleaseCOMObject(xlRange)
									End If
									'撤去
									If icol3 > 0 Then
										xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(11).Col) & CStr(gtypeSoukatuRC(11).Row + intLines))
										xlRange.Value = ConvStr(icol3)
										ReleaseCOMObject(xlRange)
									End If
									'合計
									xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(12).Col) & CStr(gtypeSoukatuRC(12).Row + intLines))
									xlRange.Value = CStr(icol1 + icol2 + icol3)
									ReleaseCOMObject(xlRange)
									intLines = intLines + 1
									
nextKo: 
									
									' This loop sits inside the child's row test, so grandchildren
									' are examined only when the child table has rows for the
									' work. A child whose rows count nothing still reaches here
									' through nextKo.
									For n = 0 To giMagoTableSu - 1
										strSQL = "SELECT * FROM " & gsMagoTableName(n)
										strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(i)) & "'"
										
										RsDat3 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
										
										If Not RsDat3.EOF Then
											Call Total_Soukatu1(gsMagoTableName(n), RsDat3, sSisetuName, icol1, icol2, icol3)
											If icol1 > 0 Or icol2 > 0 Or icol3 > 0 Then
											Else
												GoTo nextMago
											End If
											If intLines >= iMaxLine Then
												'2ページ目
												InsertPageSoukatsu(xlWorkSheets)
												intPage = intPage + 1
												'KOJI Table 再計算
												RsKoji.MoveFirst()
												objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
												For m = 1 To 7
													xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(m).Col) & CStr(gtypeSoukatuRC(m).Row))
													If IsDBNull(RsKoji.Fields(m - 1).Value) Then
														xlRange.Value = ""
													Else
														xlRange.Value = ConvStr(RsKoji.Fields(m - 1).Value)
													End If
													ReleaseCOMObject(xlRange)
												Next 
												intLines = 0
											End If
											
											'施設名称
											xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(8).Col) & CStr(gtypeSoukatuRC(8).Row + intLines))
											xlRange.Value = sSisetuName
											ReleaseCOMObject(xlRange)
											'新設
											If icol1 > 0 Then
												xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(9).Col) & CStr(gtypeSoukatuRC(9).Row + intLines))
												xlRange.Value = ConvStr(icol1)
												ReleaseCOMObject(xlRange)
											End If
											'改良
											If icol2 > 0 Then
												xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(10).Col) & CStr(gtypeSoukatuRC(10).Row + intLines))
												xlRange.Value = ConvStr(icol2)
												ReleaseCOMObject(xlRange)
											End If
											'撤去
											If icol3 > 0 Then
												xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(11).Col) & CStr(gtypeSoukatuRC(11).Row + intLines))
												xlRange.Value = ConvStr(icol3)
												ReleaseCOMObject(xlRange)
											End If
											'合計
											xlRange = objsheet.Range(ConvertToLetter(gtypeSoukatuRC(12).Col) & CStr(gtypeSoukatuRC(12).Row + intLines))
											xlRange.Value = CStr(icol1 + icol2 + icol3)
											ReleaseCOMObject(xlRange)
											
											intLines = intLines + 1
										End If
nextMago: 
										' RsDat3 is closed after each grandchild table, whether or
										' not it had rows.
										RsDat3.Close()
										
									Next 
								End If
								' RsDat2 is closed for every child table, empty or not, before the
								' next child list entry.
								RsDat2.Close()
							Next 
						End If
						RsDat1.Close()
						
					Next 
					
				End If
				
				RsKoji.Close()
				
				' Overflow sheets added inside the table loops raise intPage without a cap test.
				' The cap is tested here once the work is done, and again after the first insert
				' of the next work.
				If intPage >= iMaxPage Then
					Makesheet_Soukatu = True
					Exit Function
				End If
			Next 
			
			' These calls leave the variables at Nothing, so the matching calls in Finally do
			' nothing.
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
			
			' The result is also True when giChkCnt is 0 and no sheet was added.
			Makesheet_Soukatu = True
		Catch ex As Exception
			
			' The message names the module and function together with the exception text. The
			' caller gets False, and Finally still releases the COM objects.
			MsgBox(("総括表出力でエラーが発生しました。(Module4:Makesheet_Soukatu " & ex.Message & ")"), MsgBoxStyle.Critical)
			Makesheet_Soukatu = False
		Finally
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
		End Try
		
	End Function
	'==============================================================
	' 機能：オブジェクトを解放する
	' 引数：I    objCom－解放するオブジェクト
	' 戻値：なし
	'==============================================================
	Public Sub ReleaseCOMObject(Of T As Class)(ByRef objCom As T)
		' objCom is taken ByRef and set to Nothing in Finally, so a second call on the same
		' variable exits at once. This is why the release calls at the end of each Try can repeat
		' in Finally without harm.
		If objCom Is Nothing Then Exit Sub
		' The Try has no Catch, so an exception from IsComObject or FinalReleaseComObject reaches
		' the caller. Finally still clears the variable first.
		Try
			' FinalReleaseComObject drops every reference the runtime holds for that COM object.
			' No other variable may be used to reach the same object afterward.
			If System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then
				Dim int_ As Integer = System.Runtime.InteropServices.Marshal.FinalReleaseComObject(objCom)
				' The return value is the remaining reference count, expected to be 0. A non-zero
				' count only shows a message; nothing else changes.
				If int_ <> 0 Then
					MessageBox.Show("解放エラー")
				End If
			End If
		Finally
			objCom = Nothing
		End Try
	End Sub
	'***********************************************************************************
	' 機能    : 詳細表施設ページ挿入関数
	' 返り値  : なし
	' 機能説明: 詳細表施設用ページを追加し、必要な書式を設定する
	'***********************************************************************************
	
	Public Sub InsertPageKihon(ByRef xlSheets As Excel.Sheets, ByVal sHeader As String, ByVal nendo As String, ByVal name As String, ByVal no As String)
		Dim xlsheet1 As Excel.Worksheet
		Dim xlsheet2 As Excel.Worksheet
		Dim xlPages As Excel.PageSetup
		Dim xlRange As Excel.Range
		
		Try
			
			'Worksheet(1)のコピーをWorksheet(count)の後ろに挿入
			xlsheet1 = xlSheets.Item(1)
			xlsheet2 = xlSheets.Item(xlSheets.Count)
			xlsheet1.Copy(, xlsheet2)
			ReleaseCOMObject(xlsheet2)
			' The handle is released before the variable is reused for the newly added last sheet.
			ReleaseCOMObject(xlsheet1)
			
			'挿入されたシートに対する各項目の値の代入
			xlsheet1 = xlSheets.Item(xlSheets.Count)
			
			'印刷設定
			xlPages = xlsheet1.PageSetup
			
			'印刷項目の設定
			xlPages.CenterHeader = "&14" & sHeader & "詳細表&R&D"
			' sHeader is the facility name from the caller. The header shows that name plus 詳細表 in
			' 14 points with the date at the right, and the footer carries the version.
			xlPages.RightFooter = "&RVer." & gAppVer
			xlPages.RightMargin = 0.01
			xlPages.BottomMargin = 0.4
			
			'工事
			xlRange = xlsheet1.Range(ConvertToLetter(gtypeKihonRC(5).Col) & CStr(gtypeKihonRC(5).Row))
			' Callers pass their year, work-name and work-number labels. These fill the cells at
			' gtypeKihonRC(5) to (7) on every detail sheet of the work.
			xlRange.Value = nendo
			ReleaseCOMObject(xlRange)
			
			xlRange = xlsheet1.Range(ConvertToLetter(gtypeKihonRC(6).Col) & CStr(gtypeKihonRC(6).Row))
			xlRange.Value = name
			ReleaseCOMObject(xlRange)
			
			xlRange = xlsheet1.Range(ConvertToLetter(gtypeKihonRC(7).Col) & CStr(gtypeKihonRC(7).Row))
			xlRange.Value = no
			ReleaseCOMObject(xlRange)
			
		Catch ex As Exception
			
		Finally
			ReleaseCOMObject(xlPages)
			ReleaseCOMObject(xlsheet1)
			ReleaseCOMObject(xlRange)
		End Try
		
	End Sub
	''' <summary>
	''' Builds the item lines of one record chosen by giOyaKoFlg and gtypeSisetuKey, sending the
	''' text to objBook.Text instead of Excel. giOyaKoFlg 0 selects a parent table, 1 a child table
	''' and 2 a grandchild table.
	''' </summary>
	Public Sub Makesheet_Kihon3(ByRef objBook As System.Windows.Forms.Control, ByRef intPage As Integer)
		'======================================================================
		Dim i As Short
		Dim Pencho As DAO.Recordset
		Dim WorkPencho As DAO.Recordset
		Dim History As DAO.Recordset
		Dim strWork As String
		Dim strWorK1 As String
		Dim strOrder As String
		Dim strSQL As String
		Dim strHistory As String
		Dim sKomokuName As String
		Dim sDBKomokuName As String
		Dim sValue As String
		Dim varWork As String
		Dim MaxPage As Short
		Dim MaxLine As Short
		Dim iCnt As Integer
		Dim iline As Integer
		
		'過去データのセット
		
		Select Case giOyaKoFlg
			' giOyaPos, giKoPos and giMagoPos pick the table within the current gsOya, gsKo and
			' gsMago lists. The list for the chosen level must already be loaded.
			Case 0
				strSQL = "SELECT * "
				strSQL = strSQL & "FROM  " & "[" & gsOyaTableName(giOyaPos) & "] "
				' The record key comes from gtypeSisetuKey: 工事番号, 附図対応番号 and the 整理番号 fields down
				' to the chosen level, plus that table's 工種番号.
				strSQL = strSQL & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				' & "" turns Nothing into "", so both Nothing and an empty 附図対応番号 are matched with
				' IS NULL.
				If gtypeSisetuKey.FuzuNo & "" <> "" Then
					strSQL = strSQL & "AND ((附図対応番号)='" & EscSql(gtypeSisetuKey.FuzuNo) & "') "
				Else
					strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
				End If
				strSQL = strSQL & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "')"
				strSQL = strSQL & "AND ((工種番号)='" & EscSql(gsOyaKousyuName(giOyaPos)) & "')"
				strSQL = strSQL & ")"
				
				' The history query has no 附図対応番号 condition. History rows match on 工事番号, the 整理番号
				' fields and 工種番号 only.
				strWorK1 = "SELECT * "
				strWorK1 = strWorK1 & "FROM  " & "[" & gsOyaTableName(giOyaPos) & "] "
				strWorK1 = strWorK1 & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "')"
				strWorK1 = strWorK1 & "AND ((工種番号)='" & EscSql(gsOyaKousyuName(giOyaPos)) & "')"
				strWorK1 = strWorK1 & ")"
				' strOrder lists the table's input items from komoku in 表示順, the same item list
				' the Excel detail sheets use.
				strOrder = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsOyaTableName(giOyaPos)) & "')) ORDER BY [表示順]"
			Case 1
				strSQL = "SELECT * "
				strSQL = strSQL & "FROM  " & "[" & gsKoTableName(giKoPos) & "] "
				strSQL = strSQL & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				If gtypeSisetuKey.FuzuNo & "" <> "" Then
					strSQL = strSQL & "AND ((附図対応番号)='" & EscSql(gtypeSisetuKey.FuzuNo) & "') "
				Else
					strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
				End If
				strSQL = strSQL & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "') "
				strSQL = strSQL & "AND ((整理番号２)='" & EscSql(gtypeSisetuKey.Seri2) & "')"
				strSQL = strSQL & "AND ((工種番号)='" & EscSql(gsKoKousyuName(giKoPos)) & "')"
				strSQL = strSQL & ")"
				
				strWorK1 = "SELECT * "
				strWorK1 = strWorK1 & "FROM  " & "[" & gsKoTableName(giKoPos) & "] "
				strWorK1 = strWorK1 & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号２)='" & EscSql(gtypeSisetuKey.Seri2) & "')"
				strWorK1 = strWorK1 & "AND ((工種番号)='" & EscSql(gsKoKousyuName(giKoPos)) & "')"
				strWorK1 = strWorK1 & ")"
				strOrder = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsKoTableName(giKoPos)) & "')) ORDER BY [表示順]"
			Case 2
				strSQL = "SELECT * "
				strSQL = strSQL & "FROM  " & "[" & gsMagoTableName(giMagoPos) & "] "
				strSQL = strSQL & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				If gtypeSisetuKey.FuzuNo & "" <> "" Then
					strSQL = strSQL & "AND ((附図対応番号)='" & EscSql(gtypeSisetuKey.FuzuNo) & "') "
				Else
					strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
				End If
				strSQL = strSQL & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "') "
				strSQL = strSQL & "AND ((整理番号２)='" & EscSql(gtypeSisetuKey.Seri2) & "') "
				strSQL = strSQL & "AND ((整理番号３)='" & EscSql(gtypeSisetuKey.Seri3) & "')"
				strSQL = strSQL & "AND ((工種番号)='" & EscSql(gsMagoKousyuName(giMagoPos)) & "')"
				strSQL = strSQL & ")"
				
				strWorK1 = "SELECT * "
				strWorK1 = strWorK1 & "FROM  " & "[" & gsMagoTableName(giMagoPos) & "] "
				strWorK1 = strWorK1 & "WHERE (((工事番号)= '" & EscSql(gtypeSisetuKey.kojiNo) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号１)='" & EscSql(gtypeSisetuKey.Seri1) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号２)='" & EscSql(gtypeSisetuKey.Seri2) & "') "
				strWorK1 = strWorK1 & "AND ((整理番号３)='" & EscSql(gtypeSisetuKey.Seri3) & "')"
				strWorK1 = strWorK1 & "AND ((工種番号)='" & EscSql(gsMagoKousyuName(giMagoPos)) & "')"
				strWorK1 = strWorK1 & ")"
				strOrder = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsMagoTableName(giMagoPos)) & "')) ORDER BY [表示順]"
		End Select
		
		' The record is read from gSisetuDB, the item list from gprDB and the history row from
		' gHistoryDB. Record and history use the same table name and key apart from 附図対応番号.
		Pencho = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
		WorkPencho = gprDB.OpenRecordset(strOrder, DAO.RecordsetTypeEnum.dbOpenDynaset)
		History = gHistoryDB.OpenRecordset(strWorK1, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		MaxPage = 252
		' The cap and the lines per page match Makesheet_Kihon1. Here MaxLine counts items and
		' wrapped pieces sent to the control.
		MaxLine = 37
		
		' intPage is reset here, so sheets counted by earlier reports do not count toward MaxPage.
		intPage = 1
		' Starting at 1 and adding 1 makes the first page count as 2 toward MaxPage.
		intPage = intPage + 1
		iline = 1
		iCnt = 0
		' Each assignment replaces objBook.Text, so after a run the control shows the last value
		' assigned.
		objBook.Text = gsKojiArray(2) & "年度"
		objBook.Text = " 工事名：" & gsKojiArray(0)
		objBook.Text = " 工事番号：" & gsKojiArray(1)
		' komoku must return at least one item for the table, because MoveFirst on an empty
		' dynaset raises an error and this method has no handler.
		WorkPencho.MoveFirst()
		
		Do While Not WorkPencho.EOF
			
			' strWork tracks the last label, with the same rule as sCall in Makesheet_Kihon1.
			If strWork <> ConvStr(WorkPencho.Fields(1).Value) Then
				' A page break falls before an item once MaxLine lines have been counted, and the
				' three header values are sent again.
				If iCnt >= MaxLine Then
					objBook.Text = gsKojiArray(2) & "年度"
					objBook.Text = " 工事名：" & gsKojiArray(0)
					objBook.Text = " 工事番号：" & gsKojiArray(1)
					intPage = intPage + 1
					If intPage >= MaxPage Then
						' Reaching MaxPage ends the method at once, with no further items sent.
						Exit Sub
					End If
					iCnt = 0
				End If
				
				' iline numbers the printed items from 1 and is not reset by page breaks.
				objBook.Text = CStr(iline)
				
				strHistory = ""
				
				If Right(ConvStr(WorkPencho.Fields(0).Value), 1) = "Ｃ" Then
					
					sDBKomokuName = ConvStr(WorkPencho.Fields(0).Value)
					strWork = Mid(sDBKomokuName, 1, Len(sDBKomokuName) - 1)
					
					' Pencho is read at its first row without an EOF test, so gtypeSisetuKey must
					' match a record in the table.
					If Not IsDBNull(Pencho.Fields(sDBKomokuName).Value) Then
						varWork = ConvStr(Pencho.Fields(sDBKomokuName).Value)
						sValue = getDBStr(Pencho.Fields(strWork))
						strHistory = varWork & Space(2) & sValue
					End If
					
					sDBKomokuName = ConvStr(WorkPencho.Fields(1).Value)
					' As in Makesheet_Kihon1, the label of a Ｃ item drops the last five characters
					' of 入力時項目名.
					strWork = Mid(sDBKomokuName, 1, Len(sDBKomokuName) - 5)
					
				Else
					strWork = ConvStr(WorkPencho.Fields(1).Value)
					' WorkPencho.Fields(0) is passed as the index, and its value, the ＤＢ項目名, names
					' the column read from Pencho.
					If Not IsDBNull(Pencho.Fields(WorkPencho.Fields(0)).Value) Then
						strHistory = ConvStr(Pencho.Fields(WorkPencho.Fields(0)).Value)
					End If
				End If
				
				objBook.Text = strWork
				
				' History is compared at its first row only. With no history row, no item is
				' marked.
				If Not History.EOF Then
					
					If Not IsDBNull(Pencho.Fields(WorkPencho.Fields(0)).Value) And _
					Not IsDBNull(History.Fields(WorkPencho.Fields(0)).Value) Then
						' Type "9" values are compared as Double when both sides are numeric.
						' Otherwise both sides are narrowed, so full-width and half-width digits
						' compare equal.
						If ConvStr(WorkPencho.Fields("項目実際タイプ").Value) = "9" Then
							If IsNumeric(Pencho.Fields(WorkPencho.Fields(0)).Value) And IsNumeric(History.Fields(WorkPencho.Fields(0)).Value) Then
								'asc 大小の比較に狂いが発生するから
								If CDbl(Pencho.Fields(WorkPencho.Fields(0)).Value) <> CDbl(History.Fields(WorkPencho.Fields(0)).Value) Then
									'数字比較に変更
									objBook.Text = strWork & Space(1) & "*"
								End If
							ElseIf StrConv(ConvStr(Pencho.Fields(WorkPencho.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(History.Fields(WorkPencho.Fields(0)).Value), VbStrConv.Narrow) Then
								objBook.Text = strWork & Space(1) & "*"
							End If
						Else
							If StrConv(ConvStr(Pencho.Fields(WorkPencho.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(History.Fields(WorkPencho.Fields(0)).Value), VbStrConv.Narrow) Then
								objBook.Text = strWork & Space(1) & "*"
							End If
						End If
						
					Else
						' One side Null and the other not counts as a change; both Null does not.
						If Not (IsDBNull(Pencho.Fields(WorkPencho.Fields(0)).Value) And IsDBNull(History.Fields(WorkPencho.Fields(0)).Value)) Then
							objBook.Text = strWork & Space(1) & "*"
						End If
					End If
				End If
				
				' Long values are cut into 20-character pieces under the same LenB test over 40 as
				' in Makesheet_Kihon1, and each piece counts as a line toward MaxLine.
				If VBStrings.LenB(strHistory) > 40 Then
					Do While VBStrings.LenB(strHistory) > 40
						strHistory = Trim(strHistory)
						objBook.Text = Mid(strHistory, 1, 20)
						iCnt = iCnt + 1
						If iCnt >= MaxLine Then
							objBook.Text = gsKojiArray(2) & "年度"
							objBook.Text = " 工事名：" & gsKojiArray(0)
							objBook.Text = " 工事番号：" & gsKojiArray(1)
							intPage = intPage + 1
							If intPage >= MaxPage Then
								Exit Sub
							End If
							iCnt = 0
						End If
						strHistory = Mid(strHistory, 21)
					Loop 
					strHistory = Trim(strHistory)
					objBook.Text = strHistory
				Else
					objBook.Text = strHistory
				End If
				
				' The unit comes from komoku's 単位 column and is sent only when it is not Null.
				If Not IsDBNull(WorkPencho.Fields(2).Value) Then
					objBook.Text = ConvStr(WorkPencho.Fields(2).Value)
				End If
				
				' iline and iCnt advance only for printed items. Rows skipped by the strWork test
				' add nothing.
				iline = iline + 1
				iCnt = iCnt + 1
			End If
			WorkPencho.MoveNext()
			
		Loop 
		
		Pencho.Close()
		WorkPencho.Close()
		
	End Sub
	
	'''''''''''''''''''''''''''''''''''''一覧表出力関数'''''''''''''''''''''''''''''''''''''
	'''原因:上下表でなく、下下表を選択した場合にも、一件も表示されない場合があるため
	Function Makesheet_Itiran(ByRef objBook As Excel.Workbook, ByRef intPage As Integer) As Boolean
		Dim xlRange As Excel.Range
		Dim objsheet As Excel.Worksheet
		
		Dim intCount1 As Integer
		Dim intCount2 As Integer
		Dim intCount3 As Integer
		Dim intCount4 As Integer
		Dim intCount5 As Integer
		Dim intCount6 As Integer
		Dim intSheet As Integer
		Dim RsKoji As DAO.Recordset
		Dim RsDat As DAO.Recordset
		Dim RsDat2 As DAO.Recordset
		Dim RsDat3 As DAO.Recordset
		Dim strSQL As String
		Dim strFields(7) As String
		Dim sFuzu As String
		Dim sSeri1 As String
		Dim sSeri2 As String
		
		Dim xlWorkSheets As Excel.Sheets
		xlWorkSheets = objBook.Worksheets
		
		Try
			
			Dim iMaxPage As Integer
			Dim iMaxLine As Integer
			iMaxPage = 252
			' List sheets hold 38 data rows, against 24 on summary sheets and 37 on detail sheets.
			iMaxLine = 38
			
			' Returns True at once if earlier reports already used up the sheet cap.
			If intPage >= iMaxPage Then
				Makesheet_Itiran = True
				Exit Function
			End If
			
			'工事の数だけループ
			For intSheet = 0 To giChkCnt - 1
				'A3新規シート挿入(1行)
				InsertPageItiran(xlWorkSheets)
				intPage = intPage + 1
				If intPage >= iMaxPage Then
					Makesheet_Itiran = True
					Exit Function
				End If
				
				'一覧表名称
				objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
				strSQL = "SELECT [工事年度],[工事名称],[工事番号] FROM [KOJI]"
				strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
				strSQL = strSQL & " AND [工事年度]='" & EscSql(gsKoji_year(intSheet)) & "'"
				
				RsKoji = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
				
				' With no KOJI row, the list sheet keeps the template's header cells and no
				' facility rows are written for the work.
				If Not RsKoji.EOF Then
					RsKoji.MoveFirst()
					'工事の一部情報書き込み
					xlRange = objsheet.Range(ConvertToLetter(gtypeItiranRC(1).Col) & CStr(gtypeItiranRC(1).Row))
					If IsDBNull(RsKoji.Fields(0).Value) Then
						xlRange.Value = "    年度"
					Else
						' "@@@@" right-aligns to four characters: "98" becomes "  98", and a Null
						' year is replaced by four spaces of the same width.
						xlRange.Value = VB6.Format(CStr(RsKoji.Fields(0).Value), "@@@@") & "年度"
					End If
					ReleaseCOMObject(xlRange)
					xlRange = objsheet.Range(ConvertToLetter(gtypeItiranRC(2).Col) & CStr(gtypeItiranRC(2).Row))
					If IsDBNull(RsKoji.Fields(1).Value) Then
						' A Null name still prints the label, so the header cell is never left
						' empty.
						xlRange.Value = "工事名："
					Else
						xlRange.Value = "工事名：" & CStr(RsKoji.Fields(1).Value)
					End If
					ReleaseCOMObject(xlRange)
					xlRange = objsheet.Range(ConvertToLetter(gtypeItiranRC(3).Col) & CStr(gtypeItiranRC(3).Row))
					If IsDBNull(RsKoji.Fields(2).Value) Then
						xlRange.Value = "  工事番号："
					Else
						xlRange.Value = "  工事番号：" & CStr(RsKoji.Fields(2).Value)
					End If
					ReleaseCOMObject(xlRange)
					
					'------------------------
					'施設毎のDB生成・書込は、
					'レコード数を持つ子表を横断的に調査し、
					'工種名を取得し、上下表に対応する表
					'名称を取得して行う。
					'----------------------------
					intCount2 = 0
					' intCount2 is the 0-based row on the current sheet. Parent, child and
					' grandchild rows share it, so each parent row is followed directly by its
					' children and grandchildren.
					For intCount1 = 0 To giOyaTableSu - 1
						strSQL = "SELECT * FROM " & gsOyaTableName(intCount1)
						strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
						strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(intCount1)) & "'"
						RsDat = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						If Not RsDat.EOF Then
							RsDat.MoveFirst()
							intCount3 = 0
							' The first open only tests for rows and learns which columns the
							' table has. The query is then reopened with an ORDER BY built from
							' those columns.
							Call pChkFieldsOya(RsDat, strFields, gsOyaTableName(intCount1))
							Dim intFlg1 As Short
							intFlg1 = 0
							If strFields(4) <> "" Then
								' Format(...,"@@@@") left-pads the route to four characters, so
								' shorter values sort first: "  12" comes before " 101". Slot 6 is
								' the 百米標 column and slot 7 the 距離 column.
								strSQL = strSQL & " ORDER BY Format((" & strFields(4) & "),""@@@@"")"
								intFlg1 = 1
							End If
							'整理番号１あり
							If strFields(6) <> "" Then
								' Worked ORDER BY: with 路線, 百米標自 and 距離自 all present, the clause
								' is ORDER BY Format((路線),"@@@@"),(百米標自),(距離自). With only 距離 it is
								' ORDER BY (距離). intFlg1 decides between starting the clause and
								' adding a comma.
								If intFlg1 = 0 Then
									strSQL = strSQL & " ORDER BY (" & strFields(6) & ")"
									intFlg1 = 1
								Else
									strSQL = strSQL & ",(" & strFields(6) & ")"
								End If
							End If
							'整理番号２あり
							If strFields(7) <> "" Then
								If intFlg1 = 0 Then
									strSQL = strSQL & " ORDER BY (" & strFields(7) & ")"
									intFlg1 = 1
								Else
									strSQL = strSQL & ",(" & strFields(7) & ")"
								End If
							End If
							' strSQL now ends in the ORDER BY, and the recordset is reopened with
							' it, so rows are read in sorted order.
							RsDat.Close()
							RsDat = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
							RsDat.MoveFirst()
							
							Do While Not RsDat.EOF
								' The overflow test runs before each row is written, so a sheet
								' gets exactly iMaxLine rows before a new copy is added.
								If intCount2 >= iMaxLine Then
									'2ページ目以降
									'A3新規シート挿入()
									InsertPageItiran(xlWorkSheets)
									intPage = intPage + 1
									If intPage >= iMaxPage Then
										Makesheet_Itiran = True
										Exit Function
									End If
									objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
									intCount2 = 0
								End If
								
								intCount3 = intCount3 + 1
								' getDBStr is given the Field, so a Null 附図対応番号 becomes "", and
								' the child and grandchild queries then use IS NULL.
								sFuzu = getDBStr(RsDat.Fields("附図対応番号"))
								sSeri1 = ConvStr(RsDat.Fields("整理番号１").Value)
								
								'下表も上表に含め、項目を設定する
								Call pChkFieldsOya(RsDat, strFields, gsOyaTableName(intCount1))
								Call SetF1TextItiran(RsDat, objsheet, strFields, intCount2, gsOyaSisetuName(intCount1))
								intCount2 = intCount2 + 1
								' The child list is reloaded for each parent row, replacing the
								' gsKo arrays before the intCount4 loop reads them.
								pGetKoHyoTable(gprDB, gsOyaTableName(intCount1), gsOyaKousyuName(intCount1))
								For intCount4 = 0 To giKoTableSu - 1
									strSQL = "SELECT * FROM " & gsKoTableName(intCount4)
									strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
									' A blank 附図対応番号 is matched with IS NULL, since = '' would not
									' match a Null value.
									If sFuzu = "" Then
										strSQL = strSQL & " AND [附図対応番号] is Null"
									Else
										strSQL = strSQL & " AND [附図対応番号]='" & EscSql(sFuzu) & "'"
									End If
									' Child rows are matched on 工事番号, this parent row's 附図対応番号 and
									' 整理番号１, and the child's 工種番号.
									strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
									strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount4)) & "'"
									
									RsDat2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
									
									If Not RsDat2.EOF Then
										RsDat2.MoveLast()
										RsDat2.MoveFirst()
										intCount5 = 0
										' The child's columns are read from the unsorted recordset
										' to build its ORDER BY, as done for the parent.
										Call pChkFields(RsDat2, strFields)
										
										Dim intFlg2 As Short
										intFlg2 = 0
										If strFields(4) <> "" Then
											strSQL = strSQL & " ORDER BY Format((" & strFields(4) & "),""@@@@"")"
											intFlg2 = 1
										End If
										'整理番号１あり
										If strFields(6) <> "" Then
											If intFlg2 = 0 Then
												strSQL = strSQL & " ORDER BY (" & strFields(6) & ")"
												intFlg2 = 1
											Else
												strSQL = strSQL & ",(" & strFields(6) & ")"
											End If
										End If
										'整理番号２あり
										If strFields(7) <> "" Then
											If intFlg2 = 0 Then
												strSQL = strSQL & " ORDER BY (" & strFields(7) & ")"
												intFlg2 = 1
											Else
												strSQL = strSQL & ",(" & strFields(7) & ")"
											End If
										End If
										RsDat2.Close()
										
										' The child recordset is reopened with its ORDER BY, and
										' MoveFirst is safe because the unsorted query already had
										' rows.
										RsDat2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
										RsDat2.MoveFirst()
										
										Do While Not RsDat2.EOF
											If intCount2 >= iMaxLine Then
												'2ページ目以降
												'A3新規シート挿入
												InsertPageItiran(xlWorkSheets)
												intPage = intPage + 1
												If intPage >= iMaxPage Then
													Makesheet_Itiran = True
													Exit Function
												End If
												objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
												intCount2 = 0
											End If
											
											intCount5 = intCount5 + 1
											' sSeri2 joins the key for this child row's
											' grandchildren.
											sSeri2 = ConvStr(RsDat2.Fields("整理番号２").Value)
											
											'下表も上表に含め、項目を設定する
											' Taken again, since a grandchild table may have reset strFields.
											Call pChkFields(RsDat2, strFields)
											Call SetF1TextItiran(RsDat2, objsheet, strFields, intCount2, gsKoSisetuName(intCount4))
											intCount2 = intCount2 + 1
											' The grandchild list is reloaded for each child row,
											' replacing the gsMago arrays.
											pGetMagoHyoTable(gprDB, gsKoTableName(intCount4), gsKoKousyuName(intCount4))
											For intCount6 = 0 To giMagoTableSu - 1
												strSQL = "SELECT * FROM " & gsMagoTableName(intCount6)
												strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
												If sFuzu = "" Then
													strSQL = strSQL & " AND [附図対応番号] is Null"
												Else
													strSQL = strSQL & " AND [附図対応番号]='" & EscSql(sFuzu) & "'"
												End If
												strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
												' Grandchildren are matched on the parent row's
												' 附図対応番号 and 整理番号１ and on this child row's 整理番号２.
												strSQL = strSQL & " AND [整理番号２]='" & EscSql(sSeri2) & "'"
												'工種の選択
												strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsMagoKousyuName(intCount6)) & "'"
												RsDat3 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
												If Not RsDat3.EOF Then
													RsDat3.MoveFirst()
													' After this loop, strFields describes the last
													' grandchild table that had rows.
													Call pChkFields(RsDat3, strFields)
													Dim intFlg3 As Short
													intFlg3 = 0
													If strFields(4) <> "" Then
														strSQL = strSQL & " ORDER BY Format((" & strFields(4) & "),""@@@@"")"
														intFlg3 = 1
													End If
													'整理番号１あり
													If strFields(6) <> "" Then
														If intFlg3 = 0 Then
															strSQL = strSQL & " ORDER BY (" & strFields(6) & ")"
															intFlg3 = 1
														Else
															strSQL = strSQL & ",(" & strFields(6) & ")"
														End If
													End If
													'整理番号２あり
													If strFields(7) <> "" Then
														If intFlg3 = 0 Then
															strSQL = strSQL & " ORDER BY (" & strFields(7) & ")"
															intFlg3 = 1
														Else
															strSQL = strSQL & ",(" & strFields(7) & ")"
														End If
													End If
													
													RsDat3.Close()
													RsDat3 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
													RsDat3.MoveFirst()
													
													Do While Not RsDat3.EOF
														If intCount2 >= iMaxLine Then
															'2ページ目以降
															'A3新規シート挿入
															InsertPageItiran(xlWorkSheets)
															intPage = intPage + 1
															If intPage >= iMaxPage Then
																Makesheet_Itiran = True
																Exit Function
															End If
															intCount2 = 0
															objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
														End If
														
														'施設名称
														Call SetF1TextItiran(RsDat3, objsheet, strFields, intCount2, gsMagoSisetuName(intCount6))
														intCount2 = intCount2 + 1
														RsDat3.MoveNext()
													Loop 
												End If
												RsDat3.Close()
											Next 
											
											RsDat2.MoveNext()
										Loop 
									End If
									' RsDat2 is closed for each child table, empty or not.
									RsDat2.Close()
								Next 
								'Ｃの部分の下表のおわり
								RsDat.MoveNext()
								
							Loop 
						End If
						' RsDat is closed for each parent table, whether or not it had rows.
						RsDat.Close()
					Next 
				End If
				RsKoji.Close()
				
				' The cap is tested after each work, so no further work starts once it is reached.
				If intPage >= iMaxPage Then
					Makesheet_Itiran = True
					Exit Function
				End If
			Next 
			
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
			
			Makesheet_Itiran = True
		Catch ex As Exception
			
			' The message names the module and function with the exception text. False is returned
			' and Finally releases the COM objects.
			MsgBox(("一覧表出力でエラーが発生しました。(Module4:Makesheet_Itiran " & ex.Message & ")"), MsgBoxStyle.Critical)
			Makesheet_Itiran = False
		Finally
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
		End Try
		
	End Function
	
	''' <summary>
	''' Builds detail sheets for every record of every parent table of each selected work, then for
	''' each matching child record and grandchild record. Every record starts a new sheet. Its items
	''' come from komoku (入力対象有無フラグ '1', in 表示順), one row each: item number, label, value and unit.
	''' Each sheet holds 37 rows, and the sheet cap of 252 is shared through intPage.
	''' </summary>
	Public Function Makesheet_Kihon1(ByRef objBook As Excel.Workbook, ByRef intPage As Integer) As Boolean
		Dim xlRange As Excel.Range
		Dim objsheet As Excel.Worksheet
		Dim intCount As Integer
		Dim intCount1 As Integer
		Dim intCount2 As Integer
		Dim intCount3 As Integer
		Dim intCount4 As Integer
		Dim intCount5 As Integer
		Dim intSheet As Integer
		Dim RsKoji As DAO.Recordset
		Dim RsDat As DAO.Recordset
		Dim RsDat2 As DAO.Recordset
		Dim RsDat3 As DAO.Recordset
		Dim RSKomoku As DAO.Recordset
		Dim RSKomoku2 As DAO.Recordset
		Dim RSKomoku3 As DAO.Recordset
		Dim RsHistory As DAO.Recordset
		Dim strSQL As String
		Dim strFields(7) As String
		Dim sFuzu As String
		Dim sSeri1 As String
		Dim sSeri2 As String
		Dim MaxPage As Integer
		Dim MaxLine As Integer
		
		Dim sCall As String
		Dim sKomokuName As String
		Dim sSisetu As String
		Dim sSisetuName As String
		Dim sKoume As String
		Dim sKoumeName As String
		Dim sHyoki As String
		Dim xlWorkSheets As Excel.Sheets
		MaxPage = 252
		MaxLine = 37
		xlWorkSheets = objBook.Worksheets
		Try
			
			' Returns at once when earlier reports have already reached the shared cap.
			If intPage >= MaxPage Then
				Makesheet_Kihon1 = True
				Exit Function
			End If
			'工事の数分ループ
			For intSheet = 0 To giChkCnt - 1
				'工事
				strSQL = "SELECT [工事年度],[工事名称],[工事番号] FROM [KOJI]"
				strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
				strSQL = strSQL & " AND [工事年度]='" & EscSql(gsKoji_year(intSheet)) & "'"
				
				RsKoji = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
				'工事の一部情報書き込み
				If Not RsKoji.EOF Then
					RsKoji.MoveFirst()
					If IsDBNull(RsKoji.Fields(0).Value) Then
						sHyoki = "    年度"
					Else
						' sHyoki, sKoume and sKoumeName are the header labels InsertPageKihon
						' writes on every detail sheet of this work. "@@@@" right-aligns the year
						' to four characters.
						sHyoki = VB6.Format(CStr(RsKoji.Fields(0).Value), "@@@@") & "年度"
					End If
					
					If IsDBNull(RsKoji.Fields(1).Value) Then
						sKoume = "工事名："
					Else
						sKoume = "工事名：" & CStr(RsKoji.Fields(1).Value)
					End If
					
					If IsDBNull(RsKoji.Fields(2).Value) Then
						sKoumeName = " 工事番号："
					Else
						sKoumeName = " 工事番号：" & CStr(RsKoji.Fields(2).Value)
					End If
					'------------------------
					'施設毎のDB生成・書込は、
					'レコード数を持つ子表を横断的に調査し、
					'工種名を取得し、上下表に対応する表
					'名称を取得して行う。
					'----------------------------
					
					'上下表の書き込み
					'上下表Cがない場合はレコードセットしない
					For intCount1 = 0 To giOyaTableSu - 1
						' komoku columns are read by position below: 0 ＤＢ項目名, 1 入力時項目名, 2 単位 and 3
						' 項目実際タイプ, the last also read by name.
						strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsOyaTableName(intCount1)) & "')) ORDER BY [表示順]"
						RSKomoku = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						strSQL = "SELECT * FROM " & gsOyaTableName(intCount1)
						strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
						strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(intCount1)) & "'"
						RsDat = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						
						If Not RsDat.EOF Then
							RsDat.MoveFirst()
							intCount2 = 0
							
							Do While Not RsDat.EOF
								' The cap is tested before each record's first sheet, so no record
								' starts once the cap has been reached.
								If intPage >= MaxPage Then
									Makesheet_Kihon1 = True
									Exit Function
								End If
								
								' Every parent record starts its own sheet, headed with the parent
								' table's display name.
								InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount1), sHyoki, sKoume, sKoumeName)
								intPage = intPage + 1
								objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
								
								' sFuzu and sSeri1 hold this record's keys for the child and
								' grandchild queries that follow its items.
								sFuzu = getDBStr(RsDat.Fields("附図対応番号"))
								sSeri1 = ConvStr(RsDat.Fields("整理番号１").Value)
								' intCount numbers the items, intCount2 is the 0-based row on the
								' sheet, and sCall "" makes sure the first komoku item always
								' prints.
								intCount = 1
								intCount2 = 0
								sCall = ""
								' RSKomoku is reused for every parent record, so it is rewound
								' each time.
								RSKomoku.MoveFirst()
								
								Do While Not RSKomoku.EOF
									' Consecutive komoku rows with the same label are written only
									' once. After a Ｃ item, sCall holds the shortened label, so
									' the next komoku row is skipped only if its 入力時項目名 equals
									' that shortened label.
									If sCall <> ConvStr(RSKomoku.Fields(1).Value) Then
										' Page breaks fall between items: a new copy is added when
										' the sheet already holds MaxLine rows.
										If intCount2 >= MaxLine Then
											InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount1), sHyoki, sKoume, sKoumeName)
											intPage = intPage + 1
											If intPage >= MaxPage Then
												Makesheet_Kihon1 = True
												Exit Function
											End If
											objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
											intCount2 = 0
										End If
										
										' Column 1 shows the item number intCount, which restarts
										' at 1 for each record and does not advance on
										' continuation rows.
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
										xlRange.Value = ConvStr(intCount)
										
										ReleaseCOMObject(xlRange)
										
										sSisetuName = ""
										' A ＤＢ項目名 ending in full-width "Ｃ" names a code column,
										' and the same name without "Ｃ" is its text column. The
										' value prints as code, two spaces, then text, and only
										' when the code is not Null.
										If Right(ConvStr(RSKomoku.Fields(0).Value), 1) = "Ｃ" Then
											
											sKomokuName = ConvStr(RSKomoku.Fields(0).Value)
											sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
											' sCall briefly holds the text column name, the ＤＢ項目名
											' minus its last character. Both the code column and
											' that text column must exist in the table.
											If Not IsDBNull(RsDat.Fields(sKomokuName).Value) Then
												sSisetu = ConvStr(RsDat.Fields(sKomokuName).Value)
												sSisetuName = getDBStr(RsDat.Fields(sCall))
												sSisetuName = sSisetu & Space(2) & sSisetuName
											End If
											sKomokuName = ConvStr(RSKomoku.Fields(1).Value)
											' The label drops the last five characters of 入力時項目名,
											' so Ｃ item labels need at least five characters. For
											' example, a seven-character label keeps its first
											' two.
											sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
											
										Else
											sCall = ConvStr(RSKomoku.Fields(1).Value)
											' RSKomoku.Fields(0) is passed as the index, and its
											' value, the ＤＢ項目名, names the column read from the
											' record.
											If Not IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) Then
												sSisetuName = ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value)
											End If
										End If
										
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
										' The plain label is written first. The history check
										' below may replace it with the label plus " *".
										xlRange.Value = sCall
										
										' The history lookup leaves out 附図対応番号, so the history row
										' is matched by 工事番号, 整理番号１ and 工種番号 alone. When several
										' rows match, only the first is compared.
										strSQL = "SELECT * FROM " & gsOyaTableName(intCount1)
										strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
										' A Null 整理番号１ is matched with IS NULL, since = would not
										' match a Null.
										If IsDBNull(RsDat.Fields("整理番号１").Value) Then
											strSQL = strSQL & " AND [整理番号１] IS NULL "
										Else
											strSQL = strSQL & " AND [整理番号１]='" & EscSql(ConvStr(RsDat.Fields("整理番号１").Value)) & "'"
										End If
										strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(intCount1)) & "'"
										RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
										
										' The label gets " *" when the value differs from history,
										' and nothing is marked when there is no history row. One
										' side Null and the other not counts as a difference; both
										' Null does not. For a Ｃ item it is the code column that
										' is compared.
										If Not RsHistory.EOF Then
											If Not IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) And _
											Not IsDBNull(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
												' Type "9" values that are both numeric are compared
												' as Double, so "1.0" equals "1". Otherwise both
												' sides are narrowed, so full-width "１２" equals
												' "12".
												If ConvStr(RSKomoku.Fields("項目実際タイプ").Value) = "9" Then
													If IsNumeric(RsDat.Fields(RSKomoku.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
														If CDbl(RsDat.Fields(RSKomoku.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
															xlRange.Value = sCall & Space(1) & "*"
														End If
													ElseIf StrConv(ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) Then
														xlRange.Value = sCall & Space(1) & "*"
													End If
												Else
													If StrConv(ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) Then
														xlRange.Value = sCall & Space(1) & "*"
													End If
												End If
											Else
												If Not (IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) And _
												IsDBNull(RsHistory.Fields(RSKomoku.Fields(0)).Value)) Then
													xlRange.Value = sCall & Space(1) & "*"
												End If
											End If
										End If
										' A history recordset is opened and closed for every
										' printed item.
										RsHistory.Close()
										
										ReleaseCOMObject(xlRange)
										
										' The value cell starts on the same row as the item's
										' label.
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
										' While VBStrings.LenB exceeds 40, twenty characters go on
										' the current row and the rest moves down a row. A new
										' sheet is inserted when the sheet is full, and the cell
										' is fetched again for the new row.
										If VBStrings.LenB(sSisetuName) > 40 Then
											Do While VBStrings.LenB(sSisetuName) > 40
												' Trim runs at every step, so spaces that fall at a
												' 20-character boundary may be dropped, including
												' the two between code and text.
												sSisetuName = Trim(sSisetuName)
												xlRange.Value = Mid(sSisetuName, 1, 20)
												intCount2 = intCount2 + 1
												If intCount2 >= MaxLine Then
													'2枚目の場合の処理
													InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount1), sHyoki, sKoume, sKoumeName)
													intPage = intPage + 1
													If intPage >= MaxPage Then
														Makesheet_Kihon1 = True
														Exit Function
													End If
													objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
													intCount2 = 0
												End If
												
												ReleaseCOMObject(xlRange)
												
												xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
												sSisetuName = Mid(sSisetuName, 21)
											Loop 
											sSisetuName = Trim(sSisetuName)
											' The remaining piece, trimmed, goes on the row
											' reached after the last wrap.
											xlRange.Value = sSisetuName
										Else
											xlRange.Value = sSisetuName
										End If
										
										ReleaseCOMObject(xlRange)
										
										' The unit goes on the row where the value ended, which is
										' the last continuation row when the value wrapped.
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
										If Not IsDBNull(RSKomoku.Fields(2).Value) Then
											xlRange.Value = ConvStr(RSKomoku.Fields(2).Value)
										End If
										
										ReleaseCOMObject(xlRange)
										
										' intCount rises once per item. intCount2 also rises once,
										' after any rows added by wrapping, so the next item
										' starts on a fresh row.
										intCount = intCount + 1
										intCount2 = intCount2 + 1
									End If
									
									RSKomoku.MoveNext()
								Loop 
								
								'Ｃの部分に下表を入れ込む。
								pGetKoHyoTable(gprDB, gsOyaTableName(intCount1), gsOyaKousyuName(intCount1))
								For intCount4 = 0 To giKoTableSu - 1
									strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsKoTableName(intCount4)) & "')) ORDER BY [表示順]"
									RSKomoku2 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
									strSQL = "SELECT * FROM " & gsKoTableName(intCount4)
									strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
									If sFuzu = "" Then
										strSQL = strSQL & " AND [附図対応番号] is Null"
									Else
										strSQL = strSQL & " AND [附図対応番号]='" & EscSql(sFuzu) & "'"
									End If
									' Child rows are matched on this parent record's 附図対応番号 and
									' 整理番号１ and on the child's 工種番号.
									strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
									strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount4)) & "'"
									RsDat2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
									
									If Not RsDat2.EOF Then
										RsDat2.MoveFirst()
										intCount5 = 0
										
										Do While Not RsDat2.EOF
											If intPage >= MaxPage Then
												Makesheet_Kihon1 = True
												Exit Function
											End If
											
											' Each child record starts its own sheet, headed with
											' the child table's display name.
											InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
											intPage = intPage + 1
											objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
											intCount5 = intCount5 + 1
											' sSeri2 holds this child record's key for its
											' grandchildren.
											sSeri2 = ConvStr(RsDat2.Fields("整理番号２").Value)
											
											sCall = ""
											intCount = 1
											intCount2 = 0
											' RSKomoku2 is shared by all records of the child
											' table, so it is rewound for each one.
											RSKomoku2.MoveFirst()
											
											Do While Not RSKomoku2.EOF
												If sCall <> ConvStr(RSKomoku2.Fields(1).Value) Then
													If intCount2 >= MaxLine Then
														InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
														intPage = intPage + 1
														If intPage >= MaxPage Then
															Makesheet_Kihon1 = True
															Exit Function
														End If
														objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
														intCount2 = 0
													End If
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
													xlRange.Value = ConvStr(intCount)
													
													ReleaseCOMObject(xlRange)
													
													sSisetuName = ""
													If Right(ConvStr(RSKomoku2.Fields(0).Value), 1) = "Ｃ" Then
														
														sKomokuName = ConvStr(RSKomoku2.Fields(0).Value)
														sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
														If Not IsDBNull(RsDat2.Fields(sKomokuName).Value) Then
															sSisetu = ConvStr(RsDat2.Fields(sKomokuName).Value)
															sSisetuName = getDBStr(RsDat2.Fields(sCall))
															sSisetuName = sSisetu & Space(2) & sSisetuName
														End If
														sKomokuName = ConvStr(RSKomoku2.Fields(1).Value)
														sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
														
													Else
														sCall = ConvStr(RSKomoku2.Fields(1).Value)
														If Not IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) Then
															sSisetuName = ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value)
														End If
													End If
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
													xlRange.Value = sCall
													
													strSQL = "SELECT * FROM " & gsKoTableName(intCount4)
													strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
													' The child history query matches 工事番号, 整理番号１, 整理番号２
													' (IS NULL when Null) and the child's 工種番号, without
													' 附図対応番号.
													strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
													If IsDBNull(RsDat2.Fields("整理番号２").Value) Then
														strSQL = strSQL & " AND [整理番号２] IS NULL "
													Else
														strSQL = strSQL & " AND [整理番号２]='" & EscSql(ConvStr(RsDat2.Fields("整理番号２").Value)) & "'"
													End If
													strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount4)) & "'"
													RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
													
													If Not RsHistory.EOF Then
														If Not IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And _
														Not IsDBNull(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
															If ConvStr(RSKomoku2.Fields("項目実際タイプ").Value) = "9" Then
																If IsNumeric(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
																	If CDbl(RsDat2.Fields(RSKomoku2.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
																		xlRange.Value = sCall & Space(1) & "*"
																	End If
																ElseIf StrConv(ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) Then
																	xlRange.Value = sCall & Space(1) & "*"
																End If
															Else
																If StrConv(ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) Then
																	xlRange.Value = sCall & Space(1) & "*"
																End If
															End If
														Else
															If Not (IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And _
															IsDBNull(RsHistory.Fields(RSKomoku2.Fields(0)).Value)) Then
																xlRange.Value = sCall & Space(1) & "*"
															End If
														End If
													End If
													RsHistory.Close()
													
													ReleaseCOMObject(xlRange)
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
													' The child level wraps by character count instead:
													' 45 characters give rows of 20, 20 and 5.
													If sSisetuName.Length > 20 Then
														Do While sSisetuName.Length > 20
															sSisetuName = Trim(sSisetuName)
															xlRange.Value = Mid(sSisetuName, 1, 20)
															intCount2 = intCount2 + 1
															If intCount2 >= MaxLine Then
																'2枚目の場合の処理
																InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
																intPage = intPage + 1
																If intPage >= MaxPage Then
																	Makesheet_Kihon1 = True
																	Exit Function
																End If
																objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
																intCount2 = 0
															End If
															
															ReleaseCOMObject(xlRange)
															
															xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
															sSisetuName = Mid(sSisetuName, 21)
														Loop 
														sSisetuName = Trim(sSisetuName)
														xlRange.Value = sSisetuName
													Else
														xlRange.Value = sSisetuName
													End If
													
													ReleaseCOMObject(xlRange)
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
													If Not IsDBNull(RSKomoku2.Fields(2).Value) Then
														xlRange.Value = ConvStr(RSKomoku2.Fields(2).Value)
													End If
													
													ReleaseCOMObject(xlRange)
													
													intCount = intCount + 1
													intCount2 = intCount2 + 1
												End If
												
												RSKomoku2.MoveNext()
											Loop 
											
											' The grandchild list is reloaded for each child
											' record, replacing the gsMago arrays.
											pGetMagoHyoTable(gprDB, gsKoTableName(intCount4), gsKoKousyuName(intCount4))
											
											For intCount3 = 0 To giMagoTableSu - 1
												
												strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsMagoTableName(intCount3)) & "')) ORDER BY [表示順]"
												RSKomoku3 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
												strSQL = "SELECT * FROM " & gsMagoTableName(intCount3)
												strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
												If sFuzu = "" Then
													strSQL = strSQL & " AND [附図対応番号] is Null"
												Else
													strSQL = strSQL & " AND [附図対応番号]='" & EscSql(sFuzu) & "'"
												End If
												strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
												' Grandchildren are matched on the parent's 附図対応番号
												' and 整理番号１ and on this child record's 整理番号２.
												strSQL = strSQL & " AND [整理番号２]='" & EscSql(sSeri2) & "'"
												'工種の選択
												strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsMagoKousyuName(intCount3)) & "'"
												
												RsDat3 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
												
												If Not RsDat3.EOF Then
													RsDat3.MoveFirst()
													Do While Not RsDat3.EOF
														If intPage >= MaxPage Then
															Makesheet_Kihon1 = True
															Exit Function
														End If
														
														' Each grandchild record starts its own sheet,
														' headed with the grandchild table's display name.
														InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
														intPage = intPage + 1
														objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
														
														sCall = ""
														intCount = 1
														intCount2 = 0
														RSKomoku3.MoveFirst()
														
														Do While Not RSKomoku3.EOF
															If sCall <> ConvStr(RSKomoku3.Fields(1).Value) Then
																If intCount2 >= MaxLine Then
																	InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
																	intPage = intPage + 1
																	If intPage >= MaxPage Then
																		Makesheet_Kihon1 = True
																		Exit Function
																	End If
																	objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
																	intCount2 = 0
																End If
																
																xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
																xlRange.Value = ConvStr(intCount)
																
																ReleaseCOMObject(xlRange)
																
																sSisetuName = ""
																' As at the parent and child levels, the label of a Ｃ item
																' is its 入力時項目名 without the last five characters.
																If Right(ConvStr(RSKomoku3.Fields(0).Value), 1) = "Ｃ" Then
																	
																	sKomokuName = ConvStr(RSKomoku3.Fields(0).Value)
																	sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
																	If Not IsDBNull(RsDat3.Fields(sKomokuName).Value) Then
																		sSisetu = ConvStr(RsDat3.Fields(sKomokuName).Value)
																		sSisetuName = getDBStr(RsDat3.Fields(sCall))
																		sSisetuName = sSisetu & Space(2) & sSisetuName
																	End If
																	sKomokuName = ConvStr(RSKomoku3.Fields(1).Value)
																	sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
																	
																Else
																	sCall = ConvStr(RSKomoku3.Fields(1).Value)
																	If Not IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) Then
																		sSisetuName = ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value)
																	End If
																End If
																
																xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
																xlRange.Value = sCall
																
																strSQL = "SELECT * FROM " & gsMagoTableName(intCount3)
																strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(intSheet)) & "'"
																strSQL = strSQL & " AND [整理番号１]='" & EscSql(sSeri1) & "'"
																strSQL = strSQL & " AND [整理番号２]='" & EscSql(sSeri2) & "'"
																If IsDBNull(RsDat3.Fields("整理番号３").Value) Then
																	strSQL = strSQL & " AND [整理番号３] IS NULL "
																Else
																	strSQL = strSQL & " AND [整理番号３]='" & EscSql(ConvStr(RsDat3.Fields("整理番号３").Value)) & "'"
																End If
																'工種の選択
																strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount4)) & "'"
																RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
																
																If Not RsHistory.EOF Then
																	If Not IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And _
																	Not IsDBNull(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
																		If ConvStr(RSKomoku3.Fields("項目実際タイプ").Value) = "9" Then
																			If IsNumeric(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
																				If CDbl(RsDat3.Fields(RSKomoku3.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
																					xlRange.Value = sCall & Space(1) & "*"
																				End If
																			ElseIf StrConv(ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) Then
																				xlRange.Value = sCall & Space(1) & "*"
																			End If
																		Else
																			If StrConv(ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) Then
																				xlRange.Value = sCall & Space(1) & "*"
																			End If
																		End If
																	Else
																		If Not (IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And _
																		IsDBNull(RsHistory.Fields(RSKomoku3.Fields(0)).Value)) Then
																			xlRange.Value = sCall & Space(1) & "*"
																		End If
																	End If
																End If
																RsHistory.Close()
																
																ReleaseCOMObject(xlRange)
																
																xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
																' Grandchild values wrap under the LenB test, like
																' parent values.
																If VBStrings.LenB(sSisetuName) > 40 Then
																	Do While VBStrings.LenB(sSisetuName) > 40
																		sSisetuName = Trim(sSisetuName)
																		xlRange.Value = Mid(sSisetuName, 1, 20)
																		intCount2 = intCount2 + 1
																		If intCount2 >= MaxLine Then
																			'2枚目の場合の処理
																			InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
																			intPage = intPage + 1
																			If intPage >= MaxPage Then
																				Makesheet_Kihon1 = True
																				Exit Function
																			End If
																			objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
																			intCount2 = 0
																		End If
																		
																		ReleaseCOMObject(xlRange)
																		
																		xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
																		sSisetuName = Mid(sSisetuName, 21)
																	Loop 
																	sSisetuName = Trim(sSisetuName)
																	xlRange.Value = sSisetuName
																Else
																	xlRange.Value = sSisetuName
																End If
																
																ReleaseCOMObject(xlRange)
																
																xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
																If Not IsDBNull(RSKomoku3.Fields(2).Value) Then
																	xlRange.Value = ConvStr(RSKomoku3.Fields(2).Value)
																End If
																
																ReleaseCOMObject(xlRange)
																
																intCount = intCount + 1
																intCount2 = intCount2 + 1
															End If
															
															RSKomoku3.MoveNext()
														Loop 
														
														RsDat3.MoveNext()
													Loop 
													RsDat3.Close()
												End If
												' RSKomoku3 is closed after each grandchild table,
												' and the next table opens its own.
												RSKomoku3.Close()
												
											Next 
											
											RsDat2.MoveNext()
										Loop 
									End If
									RsDat2.Close()
									RSKomoku2.Close()
								Next 
								'Ｃの部分の下表のおわり
								
								RsDat.MoveNext()
							Loop 
							
							RsDat.Close()
						End If
						
						RSKomoku.Close()
						
					Next 
				End If
				RsKoji.Close()
				
				' The cap is tested after each work, so no further work starts once it is reached.
				If intPage >= MaxPage Then
					Makesheet_Kihon1 = True
					Exit Function
				End If
			Next 
			
			' The result is also True when no work had any rows.
			Makesheet_Kihon1 = True
		Catch ex As Exception
			
			' The message names Makesheet_Kihon1 with the exception text. False is returned and
			' Finally releases the COM objects.
			MsgBox(("基本諸元出力(指定施設出力)でエラーが発生しました。(Module4:Makesheet_Kihon1 " & ex.Message & ")"), MsgBoxStyle.Critical)
			Makesheet_Kihon1 = False
		Finally
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
		End Try
	End Function
	''' <summary>
	''' Builds detail sheets for selected facilities of one work, gsKoji_no(0). listSisetu, listHuzu
	''' and listSei1 are parallel lists. Item n gives the parent 工種, matched against gsOyaKousyu;
	''' its 附図対応番号, "" standing for Null; and its 整理番号１. Children and grandchildren follow as in
	''' Makesheet_Kihon1.
	''' </summary>
	Public Function Makesheet_Kihon2(ByRef objBook As Excel.Workbook, ByRef intPage As Integer, ByVal listSisetu As List(Of String), ByVal listHuzu As List(Of String), ByVal listSei1 As List(Of String)) As Boolean
		Dim xlRange As Excel.Range
		Dim objsheet As Excel.Worksheet
		Dim intCount As Integer
		Dim intCount1 As Integer
		Dim intCount2 As Integer
		Dim intCount3 As Integer
		Dim intCount4 As Integer
		Dim intCount5 As Integer
		Dim intCount6 As Integer
		Dim intCount7 As Integer
		Dim RsKoji As DAO.Recordset
		Dim RsDat As DAO.Recordset
		Dim RsDat2 As DAO.Recordset
		Dim RsDat3 As DAO.Recordset
		Dim RSKomoku As DAO.Recordset
		Dim RSKomoku2 As DAO.Recordset
		Dim RSKomoku3 As DAO.Recordset
		Dim RsHistory As DAO.Recordset
		Dim strSQL As String
		Dim strFields(7) As String
		Dim sSeri2 As String
		Dim MaxPage As Integer
		Dim MaxLine As Integer
		
		Dim sCall As String
		Dim sKomokuName As String
		Dim sSisetu As String
		Dim sSisetuName As String
		Dim sKoume As String
		Dim sKoumeName As String
		Dim sHyoki As String
		Dim xlWorkSheets As Excel.Sheets
		xlWorkSheets = objBook.Worksheets
		Try
			
			MaxPage = 252
			MaxLine = 37
			
			' Returns at once when earlier reports have already used up the shared sheet cap.
			If intPage >= MaxPage Then
				Makesheet_Kihon2 = True
				Exit Function
			End If
			
			'工事
			'一件だけ出力する(呼び出し元でフィルタリングしているので)
			strSQL = "SELECT [工事年度],[工事名称],[工事番号] FROM [KOJI]"
			' Only the first entry of gsKoji_no and gsKoji_year is used, so every listed facility
			' is looked up in that work.
			strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
			strSQL = strSQL & " AND [工事年度]='" & EscSql(gsKoji_year(0)) & "'"
			
			RsKoji = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
			'工事の一部情報書き込み
			If Not RsKoji.EOF Then
				RsKoji.MoveFirst()
				If IsDBNull(RsKoji.Fields(0).Value) Then
					sHyoki = "    年度"
				Else
					sHyoki = VB6.Format(CStr(RsKoji.Fields(0).Value), "@@@@") & "年度"
				End If
				
				If IsDBNull(RsKoji.Fields(1).Value) Then
					sKoume = "工事名："
				Else
					sKoume = "工事名：" & CStr(RsKoji.Fields(1).Value)
				End If
				
				If IsDBNull(RsKoji.Fields(2).Value) Then
					sKoumeName = " 工事番号："
				Else
					sKoumeName = " 工事番号：" & CStr(RsKoji.Fields(2).Value)
				End If
			End If
			'------------------------
			'施設毎のDB生成・書込は、
			'レコード数を持つ子表を横断的に調査し、
			'工種名を取得し、上下表に対応する表
			'名称を取得して行う。
			'----------------------------
			
			'上下表の書き込み
			'上下表Cがない場合はレコードセットしない
			For intCount = 0 To listSisetu.Count - 1
				'工種から上下表番号の特定
				For intCount1 = 0 To giOyaTableSu - 1
					' If no entry matches, intCount4 keeps its value from the previous item, or 0
					' for the first.
					If gsOyaKousyu(intCount1) = listSisetu(intCount) Then
						intCount4 = intCount1
						Exit For
					End If
				Next
				' The item list is read for the parent table found for this entry.
				strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsOyaTableName(intCount4)) & "')) ORDER BY [表示順]"
				RSKomoku = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
				strSQL = "SELECT * FROM " & gsOyaTableName(intCount4)
				strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
				' An empty listHuzu entry selects rows whose 附図対応番号 is Null.
				If listHuzu(intCount) = "" Then
					strSQL = strSQL & " AND [附図対応番号] is Null"
				Else
					strSQL = strSQL & " AND [附図対応番号]='" & EscSql(listHuzu(intCount)) & "'"
				End If
				strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
				strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(intCount4)) & "'"
				RsDat = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
				
				' Only the row the new recordset stands on is printed. The key of 附図対応番号, 整理番号１
				' and 工種番号 is expected to pick one parent record.
				If Not RsDat.EOF Then
					If intPage >= MaxPage Then
						Makesheet_Kihon2 = True
						Exit Function
					End If
					
					InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
					intPage = intPage + 1
					objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
					
					' intCount7 numbers the items here, because intCount indexes the lists.
					intCount7 = 1
					intCount2 = 0
					sCall = ""
					RSKomoku.MoveFirst()
					Do While Not RSKomoku.EOF
						If sCall <> ConvStr(RSKomoku.Fields(1).Value) Then
							If intCount2 >= MaxLine Then
								InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
								intPage = intPage + 1
								If intPage >= MaxPage Then
									Makesheet_Kihon2 = True
									Exit Function
								End If
								objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
								intCount2 = 0
							End If
							xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
							xlRange.Value = ConvStr(intCount7)
							
							ReleaseCOMObject(xlRange)
							
							sSisetuName = ""
							If Right(ConvStr(RSKomoku.Fields(0).Value), 1) = "Ｃ" Then
								
								sKomokuName = ConvStr(RSKomoku.Fields(0).Value)
								sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
								If Not IsDBNull(RsDat.Fields(sKomokuName).Value) Then
									sSisetu = ConvStr(RsDat.Fields(sKomokuName).Value)
									' Here a Null text column gives "" directly; the other levels
									' get the same result from getDBStr.
									If Not IsDBNull(RsDat.Fields(sCall).Value) Then
										sSisetuName = ConvStr(RsDat.Fields(sCall).Value)
									Else
										sSisetuName = ""
									End If
									sSisetuName = sSisetu & Space(2) & sSisetuName
								End If
								sKomokuName = ConvStr(RSKomoku.Fields(1).Value)
								sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
								
							Else
								sCall = ConvStr(RSKomoku.Fields(1).Value)
								If Not IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) Then
									sSisetuName = ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value)
								End If
							End If
							
							xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
							xlRange.Value = sCall
							
							' Same history rule as in Makesheet_Kihon1: 附図対応番号 is not part of the
							' match.
							strSQL = "SELECT * FROM " & gsOyaTableName(intCount4)
							strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
							strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
							strSQL = strSQL & " AND [工種番号]='" & EscSql(gsOyaKousyuName(intCount4)) & "'"
							RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
							
							If Not RsHistory.EOF Then
								If Not IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) And _
								Not IsDBNull(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
									If ConvStr(RSKomoku.Fields("項目実際タイプ").Value) = "9" Then
										If IsNumeric(RsDat.Fields(RSKomoku.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
											If CDbl(RsDat.Fields(RSKomoku.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku.Fields(0)).Value) Then
												xlRange.Value = sCall & Space(1) & "*"
											End If
										ElseIf StrConv(ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) Then
											xlRange.Value = sCall & Space(1) & "*"
										End If
									Else
										If StrConv(ConvStr(RsDat.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku.Fields(0)).Value), VbStrConv.Narrow) Then
											xlRange.Value = sCall & Space(1) & "*"
										End If
									End If
								Else
									If Not (IsDBNull(RsDat.Fields(RSKomoku.Fields(0)).Value) And _
									IsDBNull(RsHistory.Fields(RSKomoku.Fields(0)).Value)) Then
										xlRange.Value = sCall & Space(1) & "*"
									End If
								End If
							End If
							RsHistory.Close()
							
							ReleaseCOMObject(xlRange)
							
							xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
							' Parent values wrap under the LenB test, as in Makesheet_Kihon1.
							If VBStrings.LenB(sSisetuName) > 40 Then
								Do While VBStrings.LenB(sSisetuName) > 40
									sSisetuName = Trim(sSisetuName)
									xlRange.Value = Mid(sSisetuName, 1, 20)
									intCount2 = intCount2 + 1
									If intCount2 >= MaxLine Then
										'2枚目の場合の処理
										InsertPageKihon(xlWorkSheets, gsOyaSisetuName(intCount4), sHyoki, sKoume, sKoumeName)
										intPage = intPage + 1
										If intPage >= MaxPage Then
											Makesheet_Kihon2 = True
											Exit Function
										End If
										objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
										intCount2 = 0
									End If
									
									ReleaseCOMObject(xlRange)
									
									xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
									sSisetuName = Mid(sSisetuName, 21)
								Loop 
								sSisetuName = Trim(sSisetuName)
								xlRange.Value = sSisetuName
							Else
								xlRange.Value = sSisetuName
							End If
							
							ReleaseCOMObject(xlRange)
							
							xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
							If Not IsDBNull(RSKomoku.Fields(2).Value) Then
								xlRange.Value = ConvStr(RSKomoku.Fields(2).Value)
							End If
							
							ReleaseCOMObject(xlRange)
							
							intCount7 = intCount7 + 1
							intCount2 = intCount2 + 1
						End If
						
						RSKomoku.MoveNext()
					Loop 
					
					'Ｃの部分に下表を入れ込む。
					pGetKoHyoTable(gprDB, gsOyaTableName(intCount4), gsOyaKousyuName(intCount4))
					
					' Child rows are matched on this entry's 附図対応番号 and 整理番号１ and on the child's
					' 工種番号.
					For intCount5 = 0 To giKoTableSu - 1
						strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsKoTableName(intCount5)) & "')) ORDER BY [表示順]"
						RSKomoku2 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						strSQL = "SELECT * FROM " & gsKoTableName(intCount5)
						strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
						If listHuzu(intCount) = "" Then
							strSQL = strSQL & " AND [附図対応番号] is Null"
						Else
							strSQL = strSQL & " AND [附図対応番号]='" & EscSql(listHuzu(intCount)) & "'"
						End If
						strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
						strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount5)) & "'"
						RsDat2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
						
						If Not RsDat2.EOF Then
							RsDat2.MoveFirst()
							intCount6 = 0
							
							Do While Not RsDat2.EOF
								If intPage >= MaxPage Then
									Makesheet_Kihon2 = True
									Exit Function
								End If
								
								' Each child record starts its own sheet, headed with the child
								' table's display name.
								InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount5), sHyoki, sKoume, sKoumeName)
								intPage = intPage + 1
								objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
								intCount6 = intCount6 + 1
								sSeri2 = ConvStr(RsDat2.Fields("整理番号２").Value)
								
								intCount7 = 1
								intCount2 = 0
								sCall = ""
								RSKomoku2.MoveFirst()
								
								Do While Not RSKomoku2.EOF
									If sCall <> ConvStr(RSKomoku2.Fields(1).Value) Then
										If intCount2 >= MaxLine Then
											InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount5), sHyoki, sKoume, sKoumeName)
											intPage = intPage + 1
											If intPage >= MaxPage Then
												Makesheet_Kihon2 = True
												Exit Function
											End If
											objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
											intCount2 = 0
										End If
										
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
										xlRange.Value = ConvStr(intCount7)
										
										ReleaseCOMObject(xlRange)
										
										sSisetuName = ""
										If Right(ConvStr(RSKomoku2.Fields(0).Value), 1) = "Ｃ" Then
											
											sKomokuName = ConvStr(RSKomoku2.Fields(0).Value)
											sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
											If Not IsDBNull(RsDat2.Fields(sKomokuName).Value) Then
												sSisetu = ConvStr(RsDat2.Fields(sKomokuName).Value)
												If Not IsDBNull(RsDat2.Fields(sCall).Value) Then
													sSisetuName = ConvStr(RsDat2.Fields(sCall).Value)
												Else
													sSisetuName = ""
												End If
												sSisetuName = sSisetu & Space(2) & sSisetuName
											End If
											sKomokuName = ConvStr(RSKomoku2.Fields(1).Value)
											sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
											
										Else
											sCall = ConvStr(RSKomoku2.Fields(1).Value)
											If Not IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) Then
												sSisetuName = ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value)
											End If
										End If
										
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
										xlRange.Value = sCall
										
										strSQL = "SELECT * FROM " & gsKoTableName(intCount5)
										strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
										' The child history query uses the listed 整理番号１ and this
										' row's 整理番号２, with IS NULL when that is Null.
										strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
										If IsDBNull(RsDat2.Fields("整理番号２").Value) Then
											strSQL = strSQL & " AND [整理番号２] IS NULL "
										Else
											strSQL = strSQL & " AND [整理番号２]='" & EscSql(ConvStr(RsDat2.Fields("整理番号２").Value)) & "'"
										End If
										strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount5)) & "'"
										RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
										
										If Not RsHistory.EOF Then
											If Not IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And _
											Not IsDBNull(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
												If ConvStr(RSKomoku2.Fields("項目実際タイプ").Value) = "9" Then
													If IsNumeric(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
														If CDbl(RsDat2.Fields(RSKomoku2.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku2.Fields(0)).Value) Then
															xlRange.Value = sCall & Space(1) & "*"
														End If
													ElseIf StrConv(ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) Then
														xlRange.Value = sCall & Space(1) & "*"
													End If
												Else
													If StrConv(ConvStr(RsDat2.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku2.Fields(0)).Value), VbStrConv.Narrow) Then
														xlRange.Value = sCall & Space(1) & "*"
													End If
												End If
											Else
												If Not (IsDBNull(RsDat2.Fields(RSKomoku2.Fields(0)).Value) And _
												IsDBNull(RsHistory.Fields(RSKomoku2.Fields(0)).Value)) Then
													xlRange.Value = sCall & Space(1) & "*"
												End If
											End If
										End If
										RsHistory.Close()
										
										ReleaseCOMObject(xlRange)
										
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
										' Child values wrap by character count, as at the child
										' level of Makesheet_Kihon1.
										If sSisetuName.Length > 20 Then
											Do While sSisetuName.Length > 20
												sSisetuName = Trim(sSisetuName)
												xlRange.Value = Mid(sSisetuName, 1, 20)
												intCount2 = intCount2 + 1
												If intCount2 >= MaxLine Then
													'2枚目の場合の処理
													InsertPageKihon(xlWorkSheets, gsKoSisetuName(intCount5), sHyoki, sKoume, sKoumeName)
													intPage = intPage + 1
													If intPage >= MaxPage Then
														Makesheet_Kihon2 = True
														Exit Function
													End If
													objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
													intCount2 = 0
												End If
												
												ReleaseCOMObject(xlRange)
												
												xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
												sSisetuName = Mid(sSisetuName, 21)
											Loop 
											sSisetuName = Trim(sSisetuName)
											xlRange.Value = sSisetuName
										Else
											xlRange.Value = sSisetuName
										End If
										
										ReleaseCOMObject(xlRange)
										
										xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
										If Not IsDBNull(RSKomoku2.Fields(2).Value) Then
											xlRange.Value = ConvStr(RSKomoku2.Fields(2).Value)
										End If
										
										ReleaseCOMObject(xlRange)
										
										intCount7 = intCount7 + 1
										intCount2 = intCount2 + 1
									End If
									
									RSKomoku2.MoveNext()
								Loop 
								
								' The grandchild list is reloaded for each child record, replacing
								' the gsMago arrays.
								pGetMagoHyoTable(gprDB, gsKoTableName(intCount5), gsKoKousyuName(intCount5))
								
								For intCount3 = 0 To giMagoTableSu - 1
									
									strSQL = "SELECT [ＤＢ項目名],[入力時項目名],[単位],[項目実際タイプ] FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & EscSql(gsMagoTableName(intCount3)) & "')) ORDER BY [表示順]"
									RSKomoku3 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
									strSQL = "SELECT * FROM " & gsMagoTableName(intCount3)
									strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
									If listHuzu(intCount) = "" Then
										strSQL = strSQL & " AND [附図対応番号] is Null"
									Else
										strSQL = strSQL & " AND [附図対応番号]='" & EscSql(listHuzu(intCount)) & "'"
									End If
									strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
									' Grandchildren are matched on the listed 附図対応番号 and 整理番号１ and
									' on this child record's 整理番号２.
									strSQL = strSQL & " AND [整理番号２]='" & EscSql(sSeri2) & "'"
									strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsMagoKousyuName(intCount3)) & "'"
									
									RsDat3 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
									
									If Not RsDat3.EOF Then
										RsDat3.MoveFirst()
										Do While Not RsDat3.EOF
											If intPage >= MaxPage Then
												Makesheet_Kihon2 = True
												Exit Function
											End If
											
											InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
											intPage = intPage + 1
											objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
											
											intCount7 = 1
											intCount2 = 0
											sCall = ""
											RSKomoku3.MoveFirst()
											
											Do While Not RSKomoku3.EOF
												If sCall <> ConvStr(RSKomoku3.Fields(1).Value) Then
													If intCount2 >= MaxLine Then
														InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
														intPage = intPage + 1
														If intPage >= MaxPage Then
															Makesheet_Kihon2 = True
															Exit Function
														End If
														objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
														intCount2 = 0
													End If
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(1).Col) & CStr(gtypeKihonRC(1).Row + intCount2))
													xlRange.Value = ConvStr(intCount7)
													
													ReleaseCOMObject(xlRange)
													
													sSisetuName = ""
													If Right(ConvStr(RSKomoku3.Fields(0).Value), 1) = "Ｃ" Then
														
														sKomokuName = ConvStr(RSKomoku3.Fields(0).Value)
														sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 1)
														If Not IsDBNull(RsDat3.Fields(sKomokuName).Value) Then
															sSisetu = ConvStr(RsDat3.Fields(sKomokuName).Value)
															sSisetuName = getDBStr(RsDat3.Fields(sCall))
															sSisetuName = sSisetu & Space(2) & sSisetuName
														End If
														sKomokuName = ConvStr(RSKomoku3.Fields(1).Value)
														sCall = Mid(sKomokuName, 1, Len(sKomokuName) - 5)
														
													Else
														sCall = ConvStr(RSKomoku3.Fields(1).Value)
														If Not IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) Then
															sSisetuName = ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value)
														End If
													End If
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(2).Col) & CStr(gtypeKihonRC(2).Row + intCount2))
													xlRange.Value = sCall
													
													strSQL = "SELECT * FROM " & gsMagoTableName(intCount3)
													strSQL = strSQL & " WHERE [工事番号]='" & EscSql(gsKoji_no(0)) & "'"
													strSQL = strSQL & " AND [整理番号１]='" & EscSql(listSei1(intCount)) & "'"
													strSQL = strSQL & " AND [整理番号２]='" & EscSql(sSeri2) & "'"
													If IsDBNull(RsDat3.Fields("整理番号３").Value) Then
														strSQL = strSQL & " AND [整理番号３] IS NULL "
													Else
														strSQL = strSQL & " AND [整理番号３]='" & EscSql(ConvStr(RsDat3.Fields("整理番号３").Value)) & "'"
													End If
													'工種の選択
													strSQL = strSQL & " AND [工種番号] = '" & EscSql(gsKoKousyuName(intCount5)) & "'"
													RsHistory = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
													
													If Not RsHistory.EOF Then
														If Not IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And _
														Not IsDBNull(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
															If ConvStr(RSKomoku3.Fields("項目実際タイプ").Value) = "9" Then
																If IsNumeric(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And IsNumeric(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
																	If CDbl(RsDat3.Fields(RSKomoku3.Fields(0)).Value) <> CDbl(RsHistory.Fields(RSKomoku3.Fields(0)).Value) Then
																		xlRange.Value = sCall & Space(1) & "*"
																	End If
																ElseIf StrConv(ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) Then
																	xlRange.Value = sCall & Space(1) & "*"
																End If
															Else
																If StrConv(ConvStr(RsDat3.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) <> StrConv(ConvStr(RsHistory.Fields(RSKomoku3.Fields(0)).Value), VbStrConv.Narrow) Then
																	xlRange.Value = sCall & Space(1) & "*"
																End If
															End If
														Else
															If Not (IsDBNull(RsDat3.Fields(RSKomoku3.Fields(0)).Value) And _
															IsDBNull(RsHistory.Fields(RSKomoku3.Fields(0)).Value)) Then
																xlRange.Value = sCall & Space(1) & "*"
															End If
														End If
													End If
													RsHistory.Close()
													
													ReleaseCOMObject(xlRange)
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(3).Col) & CStr(gtypeKihonRC(3).Row + intCount2))
													If VBStrings.LenB(sSisetuName) > 40 Then
														Do While VBStrings.LenB(sSisetuName) > 40
															sSisetuName = Trim(sSisetuName)
															xlRange.Value = Mid(sSisetuName, 1, 20)
															intCount2 = intCount2 + 1
															If intCount2 >= MaxLine Then
																'2枚目の場合の処理
																InsertPageKihon(xlWorkSheets, gsMagoSisetuName(intCount3), sHyoki, sKoume, sKoumeName)
																intPage = intPage + 1
																If intPage >= MaxPage Then
																	Makesheet_Kihon2 = True
																	Exit Function
																End If
																objsheet = xlWorkSheets.Item(xlWorkSheets.Count)
																intCount2 = 0
															End If
															
															ReleaseCOMObject(xlRange)
															
															' Cells takes the row number and then the column
															' number, so it addresses the same cell that Range
															' builds from ConvertToLetter elsewhere.
															xlRange = objsheet.Cells(gtypeKihonRC(3).Row + intCount2, gtypeKihonRC(3).Col)
															sSisetuName = Mid(sSisetuName, 21)
														Loop 
														sSisetuName = Trim(sSisetuName)
														xlRange.Value = sSisetuName
													Else
														xlRange.Value = sSisetuName
													End If
													
													ReleaseCOMObject(xlRange)
													
													xlRange = objsheet.Range(ConvertToLetter(gtypeKihonRC(4).Col) & CStr(gtypeKihonRC(4).Row + intCount2))
													If Not IsDBNull(RSKomoku3.Fields(2).Value) Then
														xlRange.Value = ConvStr(RSKomoku3.Fields(2).Value)
													End If
													
													ReleaseCOMObject(xlRange)
													
													intCount7 = intCount7 + 1
													intCount2 = intCount2 + 1
												End If
												
												RSKomoku3.MoveNext()
											Loop 
											
											RsDat3.MoveNext()
										Loop 
										RsDat3.Close()
									End If
									RSKomoku3.Close()
									
								Next 
								
								RsDat2.MoveNext()
							Loop 
							RsDat2.Close()
						End If
						RSKomoku2.Close()
					Next 
					'Ｃの部分の下表のおわり
					
				End If
				
				' RSKomoku and RsDat are closed for every list entry, whether or not a record was
				' found.
				RSKomoku.Close()
				RsDat.Close()
				
			Next 
			' Reaching the cap still returns True, the same as a normal finish.
			If intPage >= MaxPage Then
				Makesheet_Kihon2 = True
				Exit Function
			End If
			
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
			
			Makesheet_Kihon2 = True
			
		Catch ex As Exception
			
			' The message names Makesheet_Kihon2 with the exception text. False is returned and
			' Finally releases the COM objects.
			MsgBox(("基本諸元出力(指定施設出力)でエラーが発生しました。(Module4:Makesheet_Kihon2 " & ex.Message & ")"), MsgBoxStyle.Critical)
			Makesheet_Kihon2 = False
		Finally
			ReleaseCOMObject(xlRange)
			ReleaseCOMObject(objsheet)
			ReleaseCOMObject(xlWorkSheets)
		End Try
	End Function
	
	''' <summary>
	''' Expects a DAO.Field object, not its Value. The IsDBNull test is made on the object passed
	''' in. A Null field value makes the assignment to String fail, and the Catch then returns "",
	''' so Null still comes back as an empty string.
	''' </summary>
	Function getDBStr(ByVal varData As Object) As String
		Dim RetStr As String
		' The result is set to "" before the Try, so every path through the Catch still returns a
		' string.
		getDBStr = ""
		RetStr = ""
		Try
			If IsDBNull(varData) Then
				RetStr = ""
			Else
				' CType needs a DAO.Field. Passing a plain value makes the cast fail, and the
				' Catch then returns "".
				RetStr = CType(varData, DAO.Field).Value
			End If
			getDBStr = RetStr
		Catch ex As Exception
			getDBStr = RetStr
		End Try
	End Function
	
	'SQLの文字列リテラル用に単一引用符を重ねる
	Function EscSql(ByVal sValue As String) As String
		' Doubles each single quote so the value can sit inside a '...' literal: a'b becomes a''b.
		EscSql = Replace(sValue, "'", "''")
	End Function
	
	''' <summary>
	''' Converts a 1-based column number to its Excel letters. Examples: 26 gives "Z". 28 gives
	''' Int(27/26)=1 and 28-26=2, so "AB". 702 gives 26 and 26, so "ZZ". 703 takes the three-letter
	''' branch with iAlpha 1, iRemainder 1 and iColI 1, so "AAA". iCol is expected to be 1 or more.
	''' </summary>
	Function ConvertToLetter(ByVal iCol As Integer) As String
		
		Dim iAlpha As Integer
		Dim iRemainder As Integer
		Dim iColI As Integer
		Dim sCol As String
		sCol = String.Empty
		' Only numbers past "ZZ" (702) need a third letter; at or below it iAlpha stays 0.
		' Subtracting 27 before dividing by 676 keeps 703 in the first group: Int(676/676)=1.
		If iCol > 702 Then
			iAlpha = Int((iCol - 26 - 1) / 676)
		End If
		' For 52, iRemainder is Int(51/26) = 1 and iColI is 52 - 26 = 26, giving "AZ". For 26,
		' Int(25/26) = 0 leaves only iColI, giving "Z".
		iRemainder = Int((iCol - (iAlpha * 26 * 26) - 1) / 26)
		' For valid input iColI ends in 1..26, and Chr(n + 64) maps 1 to "A" and 26 to "Z".
		iColI = iCol - (iAlpha * 26 * 26) - (iRemainder * 26)
		If iAlpha > 0 Then
			sCol = Chr(iAlpha + 64)
		End If
		' A zero iRemainder adds no letter, so columns 1 to 26 come out as a single letter.
		If iRemainder > 0 Then
			sCol = sCol & Chr(iRemainder + 64)
		End If
		If iColI > 0 Then
			sCol = sCol & Chr(iColI + 64)
		End If
		ConvertToLetter = sCol
	End Function
	
End Module
