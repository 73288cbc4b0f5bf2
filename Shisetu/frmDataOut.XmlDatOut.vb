' Exports electronic-delivery CSV files for each checked construction by walking a three-level
' hierarchy of parent, child and grandchild tables in the facility database. The komoku table of
' the item database decides which columns are written and in what order. For every parent record,
' OyaDirMake creates a new numbered folder and returns its CSV path, and the folder name it hands
' back is reused to place that record's child and grandchild CSVs beside it. Alongside the files,
' the module-level lists fsSNo, fsName and fsKubun gain one entry per parent record at the running
' index fiScnt, and the child and grandchild passes read the work category back from them. pOpt =
' 1 writes under SYOGEN and filters values through XmlFldChk; pOpt = 2 writes under SYOGEN_O,
' widens the komoku filter and skips that filtering.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmDataOut
    Inherits System.Windows.Forms.Form
#Region "起動時"
    'モジュール変数定義

    '-------------------------------------------------------------------------------
    '　機能：ＸＭＬデータファイル出力
    '　戻値：なし
    '　引数：なし
    '　備考：
    '-------------------------------------------------------------------------------
	Private Sub XmlDatOut(ByRef pOpt As Short)
		
        Dim aFileSystem As New Scripting.FileSystemObject

        ' One stream variable is reused for every output file: each parent, child and grandchild
        ' CSV is opened into it, written and closed before the next is created.
        Dim aTextData As Scripting.TextStream 'CSVファイル出力用
        Dim aOyaDir As String

		'工事台帳ＤＢオープン
		If Not pSisetuOpenDB Then
			' The facility database must be open before any KOJI or data-table query; if it cannot
			' be opened, nothing is exported.
			Exit Sub
		End If
		'項目tableはオーナー排他で開く
		If Not pPrOpenDB Then
			' If the item database fails to open, the routine returns here before the cursor
			' changes or any file is touched.
			Exit Sub
		End If
		'処理中のカーソルを出力
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
        Dim aKoji As DAO.Recordset 'KOJI　Recordset
        Dim aOyaTable As DAO.Recordset '親table　Recordset
        Dim aKoTable As DAO.Recordset '子table　Recordset
        Dim aMagoTable As DAO.Recordset '孫table　Recordset
        Dim aKomoku As DAO.Recordset 'komoku　Recordset
        Dim aKoKomoku As DAO.Recordset '子table用komoku　Recordset
        Dim aMagoKomoku As DAO.Recordset '孫table用komoku　Recordset
        Dim aHyo As DAO.Recordset 'hyo　Recordset

        Dim aKomokuSQL As String 'komoku検索用SQL
        Dim aKojiSQL As String 'KOJI検索用SQL
        Dim aOyaSQL As String '親table検索用SQL
        Dim aKoSQL As String '子table 検索用SQL
        Dim aMagoSQL As String '孫table 検索用SQL
        Dim aHyoSQL As String '名称欄出力項目名
        Dim aCsvData As String
        Dim strFldName As String
        ' j counts the records of the current parent table and is read after that loop as the
        ' bound of the child pass. ll counts child records and bounds the grandchild pass. lz
        ' counts rows written to a grandchild file. ly marks the first column of a CSV line.
        Dim j, k As Integer
        Dim io, ik As Integer
        Dim li, lj, lk As Integer
        Dim ll As Integer
        Dim ly As Integer
        Dim lz As Integer
        ' aBuzuCD, aRenNo and aTaihiDir are parallel arrays indexed by parent record position j,
        ' holding each record's keys and the folder name made for it. aRenNo2 holds the 整理番号２
        ' values of one parent record's child rows, starting at index 1.
        Dim aBuzuCD() As String
        Dim aRenNo() As String
        Dim aRenNo2() As String
        Dim aTaihiDir() As String
        Dim aKomokuName As String

        Dim aWhere As String
        ' The komoku filter keeps columns whose delivery flag is '1'; with pOpt = 2 it keeps every
        ' column whose flag is not '0'. The clause leaves two parentheses open, and each komoku
        ' query below closes them after adding its table-name condition.
        aWhere = "WHERE (([電子納品出力有無フラグ] = '1') "
        If pOpt = 2 Then
            aWhere = "WHERE (([電子納品出力有無フラグ] <> '0') "
        End If

        ' Resets the per-parent-record lists so entries from an earlier run do not mix with this
        ' one; fiScnt is both the next free index and the entry count.
        fiScnt = 0
        Erase fsSNo
        Erase fsName
        Erase fsKubun

        ' One pass per checked construction; the number and year for each come from gsKoji_no and
        ' gsKoji_year at the same index.
        For ik = 0 To giChkCnt - 1
            'KOJIテーブルのレコードセット定義
            aKojiSQL = "SELECT [工事名称],[工事番号],[工事年度],[発注者名],[請負会社名],[請負責任者名],[請負者電話番号],[ファイル出力日付] FROM [KOJI]"
            aKojiSQL = aKojiSQL & " WHERE [工事番号]='" & SqlQuote(gsKoji_no(ik)) & "'"
            aKojiSQL = aKojiSQL & " AND [工事年度]='" & SqlQuote(gsKoji_year(ik)) & "'"
            ' Opened as a dynaset so the matched KOJI row can be edited. If no row matches, no
            ' table is exported for that construction, though XmlIchiSet is still called at the
            ' end of the pass.
            aKoji = gSisetuDB.OpenRecordset(aKojiSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Not aKoji.EOF = True Then
                aKoji.MoveFirst()
                'ファイル出力日付更新
                aKoji.Edit()
                ' Stamps today's date as the output date before any file for the construction is
                ' written.
                aKoji.Fields("ファイル出力日付").Value = Today
                aKoji.Update()
                For io = 0 To giOyaTableSu - 1
                    ' Fetches this parent table's export columns in display order. Field 0 is the
                    ' database column name, used both as the CSV header and as the key for reading
                    ' values. A parent table with no such columns is skipped entirely, together
                    ' with its children.
                    aKomokuSQL = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku " & aWhere & "AND ([ＤＢ表名] = '" & SqlQuote(gsOyaTableName(io)) & "')) ORDER BY [表示順]"
                    aKomoku = gprDB.OpenRecordset(aKomokuSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If aKomoku.EOF = True Then
                    Else
                        'KOJIと親テーブルのレコードセット定義

                        aOyaSQL = "SELECT * FROM " & gsOyaTableName(io)
                        ' Parent records are matched by construction number and by the work type
                        ' paired with this table at the same index; the year is not part of this
                        ' match.
                        aOyaSQL = aOyaSQL & " WHERE [工事番号]='" & SqlQuote(gsKoji_no(ik)) & "'"
                        aOyaSQL = aOyaSQL & " AND [工種番号]='" & SqlQuote(gsOyaKousyuName(io)) & "'"
                        aOyaTable = gSisetuDB.OpenRecordset(aOyaSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        If Not aOyaTable.EOF = True Then
                            'カレントレコードを最終レコードに移動後、レコード件数をセット
                            aOyaTable.MoveLast()
                            ' The MoveLast just above makes RecordCount cover every row. ReDim(n)
                            ' gives indexes 0 to n, so for example 4 records yield 5 slots, one
                            ' more than the loop fills.
                            Erase aBuzuCD
                            Erase aRenNo
                            Erase aTaihiDir
                            ReDim aBuzuCD(aOyaTable.RecordCount)
                            ReDim aRenNo(aOyaTable.RecordCount)
                            ReDim aTaihiDir(aOyaTable.RecordCount)
                            aOyaTable.MoveFirst()
                            ' After the loop, j equals the number of parent records processed,
                            ' which the child pass uses as its upper bound.
                            j = 0
                            Do Until aOyaTable.EOF
                                '附図対応番号取得
                                aBuzuCD(j) = ConvStr(aOyaTable.Fields("附図対応番号").Value)
                                '整理番号１取得
                                aRenNo(j) = ConvStr(aOyaTable.Fields("整理番号１").Value)
                                'フォルダ作成
                                aOyaDir = OyaDirMake(gsOyaKousyuName(io), aTaihiDir(j), pOpt)
                                'ファイル作成
                                aTextData = aFileSystem.CreateTextFile(aOyaDir, True, False)
                                'XMLへ出力 KOJI＆親テーブル
                                If pOpt = 1 Then
                                    ' aTaihiDir(j) was filled by OyaDirMake through its ByRef
                                    ' argument, so the image routines receive the new folder name.
                                    ' Each variant is called twice, with modes 1 and 2.
                                    XmlImgSet(gsKoji_no(ik), gsOyaKousyuName(io), aBuzuCD(j), aRenNo(j), aTaihiDir(j), 1)
                                    XmlImgSet(gsKoji_no(ik), gsOyaKousyuName(io), aBuzuCD(j), aRenNo(j), aTaihiDir(j), 2)
                                Else
                                    XmlImgSet_O(gsKoji_no(ik), gsOyaKousyuName(io), aBuzuCD(j), aRenNo(j), aTaihiDir(j), 1)
                                    XmlImgSet_O(gsKoji_no(ik), gsOyaKousyuName(io), aBuzuCD(j), aRenNo(j), aTaihiDir(j), 2)
                                End If
                                ' Grows the three lists by one slot for this parent record; fsSNo
                                ' stores the folder name so each entry can be tied to its output
                                ' folder.
                                ReDim Preserve fsSNo(fiScnt)
                                ReDim Preserve fsName(fiScnt)
                                ReDim Preserve fsKubun(fiScnt)
                                fsSNo(fiScnt) = aTaihiDir(j)
                                aKomokuName = "SELECT ＤＢ表名, 名称欄出力項目フラグ"
                                aKomokuName = aKomokuName & " FROM hyo"
                                aKomokuName = aKomokuName & " WHERE 表番号 = '" & SqlQuote(gsOyaKousyuName(io)) & "'"
                                aHyo = gprDB.OpenRecordset(aKomokuName, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                ' The hyo flag picks which parent column supplies the display
                                ' name: 1 gives 名称, 2 gives 市区町村 and 3 gives 市区町村自. Case 0 assigns
                                ' nothing, so aHyoSQL keeps whatever it held before.
                                Select Case CInt(aHyo.Fields(1).Value)
                                    Case 0
                                    Case 1
                                        aHyoSQL = "名称"
                                    Case 2
                                        aHyoSQL = "市区町村"
                                    Case 3
                                        aHyoSQL = "市区町村自"
                                End Select
                                aHyo.Close()
                                ' Errors are ignored while reading the name and category, so a
                                ' missing column leaves that slot unset. fiScnt is still
                                ' incremented, which keeps exactly one entry per parent record and
                                ' keeps the fiScnt - j + li index used later aligned.
                                On Error Resume Next
                                fsName(fiScnt) = ConvStr(aOyaTable.Fields(aHyoSQL).Value)
                                fsKubun(fiScnt) = ConvStr(aOyaTable.Fields("工事区分").Value)
                                fiScnt = fiScnt + 1
                                On Error GoTo 0

                                ' The first line of the parent CSV lists each exported column name
                                ' wrapped in double quotes and joined by commas; for example,
                                ' columns A and B give "A","B".
                                aKomoku.MoveFirst()
                                aCsvData = ""
                                ly = 1
                                Do Until aKomoku.EOF
                                    '中央分離帯幅→中央分離体幅
                                    If gsOyaKousyuName(io) = "C040" And CStr(aKomoku.Fields(0).Value) = "中央分離帯幅" Then
                                        ' For work type C040 only the header label is renamed;
                                        ' values are still read under the original column name in
                                        ' the data line below.
                                        strFldName = "中央分離体幅"
                                    Else
                                        strFldName = aKomoku.Fields(0).Value
                                    End If
                                    ' ly is 1 only for the first column, so a comma is placed
                                    ' before every later column and never at the start of the
                                    ' line.
                                    If ly = 1 Then
                                        aCsvData = """" & strFldName & """"
                                    Else
                                        aCsvData = aCsvData & "," & """" & strFldName & """"
                                    End If
                                    aKomoku.MoveNext()
                                    ly = ly + 1
                                Loop
                                aTextData.WriteLine(aCsvData)
                                'CSVファイル書き込み
                                aKomoku.MoveFirst()
                                ' The second and last line of the parent CSV holds this record's
                                ' value for each exported column, in header order, with Null
                                ' written as an empty string.
                                aCsvData = ""
                                ly = 1
                                Do Until aKomoku.EOF
                                    '親テーブルのフィールドの数分繰り返し
                                    'NULLは""に置き換え
                                    If IsDBNull(aOyaTable.Fields(aKomoku.Fields(0)).Value) Then
                                        strFldName = ""
                                    Else
                                        strFldName = aOyaTable.Fields(aKomoku.Fields(0)).Value
                                    End If

                                    '工事区分による出力項目チェック対応
                                    If pOpt = 1 Then
                                        ' With pOpt = 1 each value goes through XmlFldChk at level
                                        ' 1 with the parent work type, the category just stored
                                        ' for this record at fiScnt - 1, and the column name; its
                                        ' result replaces the value.
                                        strFldName = XmlFldChk(1, gsOyaKousyuName(io), fsKubun(fiScnt - 1), ConvStr(aKomoku.Fields(0).Value), strFldName)
                                    End If

                                    If ly = 1 Then
                                        aCsvData = """" & strFldName & """"
                                    Else
                                        aCsvData = aCsvData & "," & """" & strFldName & """"
                                    End If

                                    aKomoku.MoveNext()
                                    ly = ly + 1
                                Loop
                                aTextData.WriteLine(aCsvData)
                                ' Each parent record's file holds a header and one data line and
                                ' is closed here, before the next record creates its own folder
                                ' and file.
                                aTextData.Close()
                                'CSVファイル書き込み

                                '出力フラグの更新
                                aOyaTable.Edit()
                                ' Marks the parent record as exported in the facility database.
                                aOyaTable.Fields("出力フラグ").Value = "1"
                                aOyaTable.Update()
                                '次の附図対応番号のセット
                                aOyaTable.MoveNext()
                                j = j + 1
                            Loop
                            aOyaTable.Close()
                            '項目名取得テーブル作成
                            pGetKoHyoTable(gprDB, gsOyaTableName(io), gsOyaKousyuName(io))
                            ' The child pass runs after the parent loop, so aBuzuCD, aRenNo and
                            ' aTaihiDir already hold every parent record; pGetKoHyoTable is called
                            ' just before with this parent table and work type.
                            For k = 0 To giKoTableSu - 1
                                '本文対応検索用komokuテーブルの検索
                                aKomokuSQL = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku " & aWhere & "AND ([ＤＢ表名] = '" & SqlQuote(gsKoTableName(k)) & "')) ORDER BY [表示順]"
                                aKoKomoku = gprDB.OpenRecordset(aKomokuSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                If aKoKomoku.EOF = True Then
                                Else
                                    'KOJIと子テーブルのレコードセット定義
                                    For li = 0 To j - 1
                                        ' Each child query belongs to parent record li and matches
                                        ' construction number, 附図対応番号, 整理番号１ and the child work
                                        ' type, so child rows are grouped under their own parent
                                        ' record.
                                        aKoSQL = "SELECT * FROM " & gsKoTableName(k)
                                        aKoSQL = aKoSQL & " WHERE [工事番号]='" & SqlQuote(gsKoji_no(ik)) & "'"
                                        aKoSQL = aKoSQL & " AND [附図対応番号]='" & SqlQuote(aBuzuCD(li)) & "'"
                                        aKoSQL = aKoSQL & " AND [整理番号１]='" & SqlQuote(aRenNo(li)) & "'"
                                        aKoSQL = aKoSQL & " AND [工種番号] = '" & SqlQuote(gsKoKousyuName(k)) & "'"
                                        aKoTable = gSisetuDB.OpenRecordset(aKoSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                        If Not aKoTable.EOF = True Then
                                            'カレントレコードを最終レコードに移動後、レコード件数をセット
                                            aKoTable.MoveLast()
                                            Erase aRenNo2
                                            ' aRenNo2 is rebuilt for each parent record; after the
                                            ' loop, indexes 1 to ll hold the child 整理番号２ values
                                            ' the grandchild pass needs.
                                            ReDim aRenNo2(aKoTable.RecordCount)
                                            aKoTable.MoveFirst()
                                            ll = 0
                                            'ファイル出力
                                            If pOpt = 1 Then
                                                ' The child CSV goes into the folder made for parent
                                                ' record li. Its name is the first four characters
                                                ' of the child table name plus the last two of the
                                                ' folder name; for example, table ABCDxx and folder
                                                ' PQRS12 give ABCD12.CSV. Any pOpt other than 1
                                                ' writes under SYOGEN_O.
                                                aOyaDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN\" & gsOyaKousyuName(io) & "\" & aTaihiDir(li) & "\" & VB.Left(gsKoTableName(k), 4) & VB.Right(aTaihiDir(li), 2) & ".CSV"
                                            Else
                                                aOyaDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\" & gsOyaKousyuName(io) & "\" & aTaihiDir(li) & "\" & VB.Left(gsKoTableName(k), 4) & VB.Right(aTaihiDir(li), 2) & ".CSV"
                                            End If
                                            'ファイル作成
                                            aTextData = aFileSystem.CreateTextFile(aOyaDir, True, False)
                                            Do Until aKoTable.EOF
                                                ' ll is incremented before use, so the header is
                                                ' written only for the first child row and 整理番号２
                                                ' values start at index 1.
                                                ll = ll + 1
                                                aRenNo2(ll) = ConvStr(aKoTable.Fields("整理番号２").Value)
                                                'タイトルは１行目のデータの出力時
                                                If ll = 1 Then
                                                    'komokuテーブルの検索
                                                    aKoKomoku.MoveFirst()
                                                    aCsvData = ""
                                                    ly = 1
                                                    Do Until aKoKomoku.EOF
                                                        strFldName = aKoKomoku.Fields(0).Value
                                                        If ly = 1 Then
                                                            aCsvData = """" & strFldName & """"
                                                        Else
                                                            aCsvData = aCsvData & "," & """" & strFldName & """"
                                                        End If
                                                        aKoKomoku.MoveNext()
                                                        ly = ly + 1
                                                    Loop
                                                    aTextData.WriteLine(aCsvData)
                                                End If
                                                'CSVファイル書き込み
                                                aKoKomoku.MoveFirst()
                                                aCsvData = ""
                                                ly = 1
                                                Do Until aKoKomoku.EOF
                                                    If IsDBNull(aKoTable.Fields(aKoKomoku.Fields(0)).Value) Then
                                                        strFldName = ""
                                                    Else
                                                        strFldName = aKoTable.Fields(aKoKomoku.Fields(0)).Value
                                                    End If

                                                    If pOpt = 1 Then
                                                        aKomokuName = ""
                                                        aKomokuName = Mid(gsKoTableName(k), 1, 4)
                                                        ' Because fiScnt grew once per parent record, fiScnt
                                                        ' - j is the list index of this table's first
                                                        ' record, and adding li selects this record's
                                                        ' category. For example, fiScnt 8 and j 3 give index
                                                        ' 6 for li = 1. The first four characters of the
                                                        ' child table name are passed at level 2.
                                                        strFldName = XmlFldChk(2, aKomokuName, fsKubun(fiScnt - j + li), ConvStr(aKoKomoku.Fields(0).Value), strFldName)
                                                    End If

                                                    If ly = 1 Then
                                                        aCsvData = """" & strFldName & """"
                                                    Else
                                                        aCsvData = aCsvData & "," & """" & strFldName & """"
                                                    End If
                                                    aKoKomoku.MoveNext()
                                                    ly = 1 + ly
                                                Loop
                                                aTextData.WriteLine(aCsvData)
                                                aKoTable.MoveNext()
                                            Loop
                                            ' One file per child table and parent record holds the
                                            ' header plus one line per child row.
                                            aTextData.Close()

                                            '項目名取得テーブル作成
                                            pGetMagoHyoTable(gprDB, gsKoTableName(k), gsKoKousyuName(k))
                                            ' The grandchild pass runs only when the parent record
                                            ' had child rows, once per grandchild table set up by
                                            ' the pGetMagoHyoTable call for the current child
                                            ' table.
                                            For lj = 0 To giMagoTableSu - 1
                                                '本文対応検索用komokuテーブルの検索
                                                aKomokuSQL = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku " & aWhere & "AND ([ＤＢ表名] = '" & SqlQuote(gsMagoTableName(lj)) & "')) ORDER BY [表示順]"
                                                aMagoKomoku = gprDB.OpenRecordset(aKomokuSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                                'ファイル書込有無のフラグ
                                                lz = 0
                                                ' lz is reset for each grandchild table, so one file
                                                ' collects the rows of all child records of parent
                                                ' record li.
                                                If aMagoKomoku.EOF = True Then
                                                Else
                                                    'KOJIと孫テーブルのレコードセット定義
                                                    For lk = 1 To ll
                                                        ' Grandchild rows are matched to child record lk by
                                                        ' adding 整理番号２ to the parent keys; lk starts at 1
                                                        ' because aRenNo2 is filled from index 1.
                                                        aMagoSQL = "SELECT * FROM " & gsMagoTableName(lj)
                                                        aMagoSQL = aMagoSQL & " WHERE [工事番号]='" & SqlQuote(gsKoji_no(ik)) & "'"
                                                        aMagoSQL = aMagoSQL & " AND [附図対応番号]='" & SqlQuote(aBuzuCD(li)) & "'"
                                                        aMagoSQL = aMagoSQL & " AND [整理番号１]='" & SqlQuote(aRenNo(li)) & "'"
                                                        aMagoSQL = aMagoSQL & " AND [整理番号２]='" & SqlQuote(aRenNo2(lk)) & "'"
                                                        aMagoSQL = aMagoSQL & " AND [工種番号] = '" & SqlQuote(gsMagoKousyuName(lj)) & "'"
                                                        aMagoTable = gSisetuDB.OpenRecordset(aMagoSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                                        If Not aMagoTable.EOF = True Then
                                                            ' The file is created only when the first matching
                                                            ' row appears, so a grandchild table with no rows
                                                            ' for this parent record produces no file; later
                                                            ' child records append to the same open stream.
                                                            If lz = 0 Then
                                                                If pOpt = 1 Then
                                                                    aOyaDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN\" & gsOyaKousyuName(io) & "\" & aTaihiDir(li) & "\" & VB.Left(gsMagoTableName(lj), 4) & VB.Right(aTaihiDir(li), 2) & ".CSV"
                                                                Else
                                                                    aOyaDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\" & gsOyaKousyuName(io) & "\" & aTaihiDir(li) & "\" & VB.Left(gsMagoTableName(lj), 4) & VB.Right(aTaihiDir(li), 2) & ".CSV"
                                                                End If
                                                                'ファイル作成
                                                                aTextData = aFileSystem.CreateTextFile(aOyaDir, True, False)
                                                            End If
                                                            aMagoTable.MoveFirst()
                                                            Do Until aMagoTable.EOF
                                                                ' The header line is written once per file, on its
                                                                ' first row across all child records.
                                                                lz = lz + 1
                                                                'タイトルは１行目のデータ検索時
                                                                If lz = 1 Then
                                                                    'komokuテーブルの検索
                                                                    aMagoKomoku.MoveFirst()
                                                                    aCsvData = ""
                                                                    ly = 1
                                                                    Do Until aMagoKomoku.EOF
                                                                        strFldName = aMagoKomoku.Fields(0).Value
                                                                        If ly = 1 Then
                                                                            aCsvData = """" & strFldName & """"
                                                                        Else
                                                                            aCsvData = aCsvData & "," & """" & strFldName & """"
                                                                        End If
                                                                        aMagoKomoku.MoveNext()
                                                                        ly = ly + 1
                                                                    Loop
                                                                    aTextData.WriteLine(aCsvData)
                                                                End If
                                                                'CSVファイル書き込み
                                                                aMagoKomoku.MoveFirst()
                                                                aCsvData = ""
                                                                ly = 1
                                                                Do Until aMagoKomoku.EOF
                                                                    If IsDBNull(aMagoTable.Fields(aMagoKomoku.Fields(0)).Value) Then
                                                                        strFldName = ""
                                                                    Else
                                                                        strFldName = aMagoTable.Fields(aMagoKomoku.Fields(0)).Value
                                                                    End If

                                                                    If pOpt = 1 Then
                                                                        aKomokuName = ""
                                                                        aKomokuName = Mid(gsMagoTableName(lj), 1, 4)
                                                                        ' The level 3 check uses the grandchild table prefix
                                                                        ' and the same parent-record category as the child
                                                                        ' pass.
                                                                        strFldName = XmlFldChk(3, aKomokuName, fsKubun(fiScnt - j + li), ConvStr(aMagoKomoku.Fields(0).Value), strFldName)
                                                                    End If

                                                                    If ly = 1 Then
                                                                        aCsvData = """" & strFldName & """"
                                                                    Else
                                                                        aCsvData = aCsvData & "," & """" & strFldName & """"
                                                                    End If
                                                                    aMagoKomoku.MoveNext()
                                                                    ly = ly + 1
                                                                Loop
                                                                aTextData.WriteLine(aCsvData)
                                                                aMagoTable.MoveNext()
                                                            Loop
                                                        End If
                                                        ' Each grandchild recordset is closed per child
                                                        ' record, whether or not it returned rows.
                                                        aMagoTable.Close()
                                                    Next lk
                                                End If
                                                ' Closes only a stream that was opened for this
                                                ' grandchild table; when lz is 0, no file was
                                                ' created in this pass.
                                                If lz <> 0 Then
                                                    aTextData.Close()
                                                End If
                                                aMagoKomoku.Close()
                                            Next lj
                                        End If
                                        'クローズ
                                        aKoTable.Close()
                                    Next li
                                End If
                                'クローズ
                                aKoKomoku.Close()
                            Next k
                        Else
                            ' Closes the empty parent recordset; the child pass is skipped for
                            ' this table.
                            aOyaTable.Close()
                        End If
                    End If
                    'クローズ
                    aKomoku.Close()
                Next io
            End If
            'クローズ
            aKoji.Close()
            '親テーブルのレコードセット定義
            XmlIchiSet(gsKoji_no(ik))
        Next ik

        ' After every construction is processed, the stream variable is released, the normal
        ' cursor restored and both databases closed, item database first.
        aTextData = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        pPrCloseDB()
		pSisetuCloseDB()
	End Sub
    '-------------------------------------------------------------------------------
    '　機能：SQL文字列値のエスケープ
    '　戻値：単一引用符を二重化した文字列
    '　引数：１．値
    '-------------------------------------------------------------------------------
    Private Function SqlQuote(ByVal pValue As String) As String
        ' Doubling each single quote keeps a value inside the quoted SQL literals built above; for
        ' example, a'b becomes a''b.
        Return Replace(pValue, "'", "''")
    End Function
    '-------------------------------------------------------------------------------
    '　機能：親フォルダの作成
    '　戻値：CSVファイルのパス
    '　引数：１．親テーブル工種名
    '　備考：作成したフォルダ名をpDirに返す
    '-------------------------------------------------------------------------------
	Function OyaDirMake(ByRef pKosyu As String, ByRef pDir As String, ByRef pOpt As Short) As String
		
        Dim aFileSystem As New Scripting.FileSystemObject
        Dim aOyaDir As Scripting.Folder

        Dim j As Integer
        Dim lNo As Integer
        Dim aSyogenDir As String
        Dim aReDir As String
        Dim aOyaFile As String
        Dim aSubDir As Object

		'カウンターリセット
        lNo = 1
		
		' The target is fsPath\OTHRS\ORGnnn\SYOGEN\work type, where nnn is fiOrgCnt padded to
		' three digits (7 gives ORG007); pOpt = 2 switches to SYOGEN_O.
		aSyogenDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN\" & pKosyu
        If pOpt = 2 Then
            aSyogenDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\" & pKosyu
        End If
        '-------------------
        '/SYOGENフォルダの作成
        '-------------------
        If aFileSystem.FolderExists(aSyogenDir) Then
            '/SYOGEN/buzucdフォルダの作成
            aOyaDir = aFileSystem.GetFolder(aSyogenDir)
            With aOyaDir
                ' Every existing subfolder is scanned regardless of its prefix. The last two
                ' characters of each name are converted by GetRenInt36, and lNo ends one above the
                ' highest; for example, suffixes converting to 1 and 3 give lNo = 4.
                If .SubFolders.Count > 0 Then
                    For Each aSubDir In .SubFolders
                        aReDir = VB.Right(CType(aSubDir, Scripting.Folder).Name, 2)
                        j = GetRenInt36(aReDir)
                        If j >= lNo Then
                            lNo = j + 1
                        End If
                    Next
                End If
            End With
            'オブジェクト解放
            aOyaDir = Nothing

        Else
            ' A missing work-type folder is created here; it has no subfolders yet, so lNo stays
            ' 1.
            aFileSystem.CreateFolder(aSyogenDir)
        End If
		
        ' The new folder name is the work type followed by GetRenStr36(lNo), and it is created on
        ' every call, so each parent record gets a fresh folder.
        aReDir = pKosyu & GetRenStr36(lNo)
        aFileSystem.CreateFolder(aSyogenDir & "\" & aReDir)

        ' Returned through ByRef pDir so the caller can place child and grandchild CSVs in the
        ' same folder and store its name in fsSNo.
        pDir = aReDir
        ' The returned path names a CSV inside the new folder that carries the folder's own name;
        ' the file itself is created by the caller.
        aOyaFile = aSyogenDir & "\" & aReDir & "\" & aReDir & ".CSV"

		OyaDirMake = aOyaFile
		
	End Function
#End Region
End Class
