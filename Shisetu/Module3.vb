' Loads, checks and saves one facility record of a parent, child or grandchild table through a
' spread grid, choosing the table, its 工種番号 and the record key from the shared globals giOyaKoFlg,
' giOyaPos, giKoPos, giMagoPos and gtypeSisetuKey. pSetSisetuData fills the grid from the komoku
' item list and the record, falling back to the history DB. pChkKoumoku then validates the grid
' and fills gtypeCode, CopyData and gtypeTourokuKey. pSisetuUpdate writes the grid back, numbering
' new keys through pSeiriNo and pushing inherited fields down to children and grandchildren
' through pSisetuUpdateOya and pSisetuUpdateKo. All three take the items flagged '1' in 表示順 order,
' so grid row i, CopyData slot i and the i-th input item stay aligned. pGetOyaSisetu and
' pChkOyaFields list every parent record of a 工事 in a DataGridView, and pGetTikenName looks up the
' office names that pSisetuUpdate stamps on each saved record.
Option Strict Off
Option Explicit On

Imports Shisetu.Ora_define

Module Module3
    ''' <summary>
    ''' Help text for each grid row, indexed by row number from 1, so index 0 is never filled;
    ''' pSetSisetuData resizes it to the row count and fills it from the komoku column ヘルプ内容（施設情報）.
    ''' </summary>
    Public stHelp() As String

    ''' <summary>
    ''' Holds one record's grid contents for copying. pChkKoumoku stores the input-time item name of
    ''' row i in Obj(0, i), the DB item name in Obj(1, i) and the raw grid text in Obj(2, i), and
    ''' stHyo names the table the items belong to.
    ''' </summary>
    Structure CopyBlock
        '１行の複写用配列
        Dim stHyo As String
        Dim gtypeKey As typeSisetuKey
        ''' <summary>
        ''' Bounds 0..2 by 0..300, so up to 300 grid rows fit from slot 1; slot 0 of the second
        ''' index is not written, because pChkKoumoku starts at row 1.
        ''' </summary>
        <VBFixedArray(2, 300)> Dim Obj(,) As Object    'Obj(2, 300)

        Public Sub Initialize()
            ' A structure field cannot be pre-sized, so this must run before Obj is written. ReDim
            ' without Preserve also empties every slot, which is how pChkKoumoku discards the
            ' previous copy before refilling it.
            ReDim Obj(2, 300)
        End Sub

        ''' <summary>
        ''' Row number of the last item stored. After a full pass it equals the item count; when a
        ''' check stops early it stays at the failing row, which was already stored before being
        ''' checked.
        ''' </summary>
        Dim iCnt As Short   '複写されたレコード数

    End Structure

    ''' <summary>
    ''' The single shared copy buffer, overwritten by each pChkKoumoku call.
    ''' </summary>
    Public CopyData As CopyBlock


    '----------------------------------------------------------------------------------------
    'Name : pSetSisetuData
    '
    'Args : Spread1 - in - ByRef Variant - 施設情報用のスプレッドシートObject
    '
    'Return :
    '
    'Description :
    '        施設情報用スプレッドシートに、データを設定する('97/04/09修正)
    '
    'Calls :
    '
    'Calls from :
    '        fsm_sisetu2.fsm_Activate
    '        fsm_sisetu2.fsm_Resize
    '
    'Called by operation :
    '
    'Update : '98/03/10 : 土木局殿様式改訂による変更
    '----------------------------------------------------------------------------------------
    '
    '変 更： 97/04/09
    '----------------------------------------------------------------------------------------
    Public Function pSetSisetuData(ByRef Spread1 As Object) As Object

        ' rRec1 is the current record, rRec3 the record with the same key in the history DB
        ' (searched without 附図対応番号), and rRec2 the item list whose rows become grid rows.
        Dim rRec1 As DAO.Recordset      '施設DBレコードセット
        Dim rRec2 As DAO.Recordset      '項目DBレコードセット
        Dim rRec3 As DAO.Recordset      '履歴DBレコードセット
        Dim strSQL As String            '項目DBへSQL
        Dim strSQL1 As String           '施設DBへSQL
        Dim strSQL2 As String           '履歴DBへSQL

        '----施設DBオープン
        If pSisetuOpenDB() = False Then
            ' Nothing has been opened yet, so the function returns Nothing and the grid is left as
            ' it was.
            Exit Function
        End If

        '----履歴DBのオープン
        If pHistoryOpenDB() = False Then
            ' Jumps to the end label, so no query runs and the grid keeps what it showed before.
            GoTo SisetuUpdateError1
        End If

        '-- SQL文作成
        Select Case giOyaKoFlg
            Case EnuOyaKo.gintOya   '親テーブル

                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsOyaTableName(giOyaPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                ' An empty key is matched with IS NULL rather than = '', because pSisetuUpdate
                ' stores an empty value as NULL; any other value is matched as text.
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsOyaKousyuName(giOyaPos)) & "')"
                strSQL = strSQL & ")"

                '--------------------------------------------------'98/11/20
                strSQL1 = "SELECT * "
                ' The history query leaves out the 附図対応番号 condition, so a history row is found by
                ' 工事番号, 整理番号１ and 工種番号 even when its 附図対応番号 differs from the current key.
                strSQL1 = strSQL1 & "FROM  [" & gsOyaTableName(giOyaPos) & "] "
                strSQL1 = strSQL1 & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                strSQL1 = strSQL1 & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "')"
                strSQL1 = strSQL1 & "AND ((工種番号)='" & SqlText(gsOyaKousyuName(giOyaPos)) & "')"
                strSQL1 = strSQL1 & ")"

                ' Only items flagged '1' are listed, in 表示順. pChkKoumoku and pSisetuUpdate use the
                ' same flag and order, so a grid row number is the item's position in this list.
                ' The Fields(0) to Fields(7) indexes used below follow this SELECT order.
                strSQL2 = "SELECT [ＤＢ項目名],[入力対象有無フラグ],[入力時項目名],[コード変換表ＮＯ],[単位],[標記形式],[ヘルプ内容（施設情報）],[項目実際タイプ] " & _
                  "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsOyaTableName(giOyaPos)) & "')) ORDER BY [表示順]"

                '--------------------------------------------------'98/11/20

                '-- 施設DBのオープン
                rRec1 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '実施設DBのオープン

                '-- 履歴DBのオープン
                rRec3 = gHistoryDB.OpenRecordset(strSQL1, DAO.RecordsetTypeEnum.dbOpenDynaset) '履歴DBのオープン

                rRec2 = gprDB.OpenRecordset(strSQL2, DAO.RecordsetTypeEnum.dbOpenDynaset) '項目DBのオープン

            ' The child case opens the item list before the record, and the grandchild case does
            ' the same; the three recordsets are independent, so the order does not change what
            ' the grid shows.
            Case EnuOyaKo.gintKo    '子テーブル
                strSQL2 = "SELECT [ＤＢ項目名],[入力対象有無フラグ],[入力時項目名],[コード変換表ＮＯ],[単位],[標記形式],[ヘルプ内容（施設情報）],[項目実際タイプ] " & _
                  "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsKoTableName(giKoPos)) & "')) ORDER BY [表示順]"

                rRec2 = gprDB.OpenRecordset(strSQL2, DAO.RecordsetTypeEnum.dbOpenDynaset) '項目DBのオープン

                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsKoTableName(giKoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsKoKousyuName(giKoPos)) & "')"
                strSQL = strSQL & ")"

                '-- 実施設DBのオープン
                rRec1 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '実施設DBのオープン

                '--------------------------------------------------'98/11/20
                strSQL = "SELECT * "
                ' strSQL is reused for the history query once the facility recordset is open,
                ' because the recordset no longer needs the text.
                strSQL = strSQL & "FROM  [" & gsKoTableName(giKoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsKoKousyuName(giKoPos)) & "')"
                strSQL = strSQL & ")"

                '-- 履歴DBのオープン
                rRec3 = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '履歴DBのオープン
                '--------------------------------------------------'98/11/20
            Case EnuOyaKo.gintMago   '孫テーブル
                strSQL2 = "SELECT [ＤＢ項目名],[入力対象有無フラグ],[入力時項目名],[コード変換表ＮＯ],[単位],[標記形式],[ヘルプ内容（施設情報）],[項目実際タイプ] " & _
                  "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsMagoTableName(giMagoPos)) & "')) ORDER BY [表示順]"

                rRec2 = gprDB.OpenRecordset(strSQL2, DAO.RecordsetTypeEnum.dbOpenDynaset) '項目DBのオープン

                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsMagoTableName(giMagoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "') "
                strSQL = strSQL & "AND ((整理番号３)='" & SqlText(gtypeSisetuKey.Seri3) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsMagoKousyuName(giMagoPos)) & "')"
                strSQL = strSQL & ")"

                '-- 実施設DBのオープン
                rRec1 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '実施設DBのオープン

                '--------------------------------------------------'98/11/20
                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsMagoTableName(giMagoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "') "
                strSQL = strSQL & "AND ((整理番号３)='" & SqlText(gtypeSisetuKey.Seri3) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsMagoKousyuName(giMagoPos)) & "')"
                strSQL = strSQL & ")"

                '-- 履歴DBのオープン
                rRec3 = gHistoryDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '履歴DBのオープン
                '--------------------------------------------------'98/11/20
        End Select

        '-- スプレッドシートへの設定（施設DBの値、無ければ履歴DBの値）
        Dim rData As DAO.Recordset = rRec1
        Dim sKoumoku As String
        Dim iRow As Short
        ' The history record is used only when no facility record matches the key. Every cell then
        ' comes from that one record; values from the two sources are never mixed.
        If rRec1.EOF Then rData = rRec3
        ' Reset before counting. Each code item adds one, and pChkKoumoku sizes gtypeCode from
        ' this count, so a reload of a different table starts a fresh count.
        giCode = 0
        With Spread1
            ' MaxRows starts at 0, so an empty item list leaves an empty grid and stHelp with only
            ' index 0.
            .MaxRows = 0
            If Not rRec2.EOF Then
                ' A DAO dynaset counts in RecordCount only the rows it has reached, so MoveLast is
                ' needed for the full count; MoveFirst then returns to the start for the loop.
                rRec2.MoveLast()
                .MaxRows = rRec2.RecordCount
                rRec2.MoveFirst()
            End If
            ' Sized to MaxRows so row r reads stHelp(r); index 0 is not used.
            ReDim stHelp(.MaxRows)
            Do Until rRec2.EOF
                iRow = iRow + 1
                ' Column 1 keeps the DB item name, which is also the field name read from the
                ' record for column 3.
                sKoumoku = ConvStr(rRec2.Fields(0).Value)
                .Row = iRow
                .Col = 1
                .Text = sKoumoku
                .Col = 2
                .Text = ConvStr(rRec2.Fields(2).Value)
                .Col = 4
                .Text = ConvStr(rRec2.Fields(4).Value)
                .Col = 5
                .Text = ConvStr(rRec2.Fields(5).Value)
                .Col = 6
                ' Column 6 holds the code table number and is empty for plain items; pChkKoumoku
                ' and pSisetuUpdate test this column to tell code items from the rest.
                .Text = ConvStr(rRec2.Fields(3).Value)
                .Col = 3
                ' A plain item shows its field directly. When neither the record nor its history
                ' copy exists, the value cell stays empty.
                If IsDBNull(rRec2.Fields(3).Value) Then
                    If Not rData.EOF Then .Text = ConvStr(rData.Fields(sKoumoku).Value)
                Else
                    ' A code item shows its code and the decoded text of the item after it; the
                    ' 市区町村 list is picked in frmSiKuChoSon, the other lists in a combo box.
                    giCode = giCode + 1
                    If ConvStr(rRec2.Fields(3).Value) = "AM999907" Then
                        .Lock = True
                    Else
                        .CellType = 8
                        ' Fills the combo entries of column 3 of this row from the CODE table for
                        ' this item's table number.
                        Call pCodeCbSet1(Spread1, iRow, ConvStr(rRec2.Fields(3).Value))
                    End If
                    If Not rData.EOF Then
                        ' A NULL code leaves the cell blank, so no decoded text is looked up.
                        If Not IsDBNull(rData.Fields(sKoumoku).Value) Then
                            ' The decoded text comes from the field named as the item minus its
                            ' last character. For example, item 区分Ｃ holding 01, with field 区分
                            ' holding 舗装, shows "01   舗装", which pChkKoumoku later splits at the
                            ' first space.
                            .Text = ConvStr(rData.Fields(sKoumoku).Value) & Space(3) & ConvStr(rData.Fields(Left(sKoumoku, Len(sKoumoku) - 1)).Value)
                        End If
                    End If
                End If
                stHelp(iRow) = ConvStr(rRec2.Fields(6).Value)
                rRec2.MoveNext()
            Loop
        End With

        ' The recordsets are closed before pSisetuCloseDB closes the facility DB they were opened
        ' from.
        rRec1.Close()
        rRec2.Close()

        Call pSisetuCloseDB()  '施設DBのクローズ

' Reached both at the normal end and when the history DB cannot be opened; the function returns
' Nothing in both cases.
SisetuUpdateError1:

    End Function

    '----------------------------------------------------------------------------------------
    'Name : pCodeCbSet1
    '
    'Args : Spread1 - in - ByRef Variant - 施設情報用のスプレッドシートObject
    '       iRow - in - ByRef Integer   - 処理対象の行位置
    '
    'Return : pCodeCbSet1 - Integer - FALSE:処理失敗
    '                                 TRUE :処理成功
    '
    'Description :
    '        処理対象セルのコード内容テーブルへのSQLを生成する
    '
    'Calls :
    '
    'Calls from : pSetSisetuData1()
    '
    'Called by operation :
    '----------------------------------------------------------------------------------------
    '
    '変 更： 98/03/10   '98/03/10 : 土木局殿様式改訂による変更
    '----------------------------------------------------------------------------------------
    Public Function pCodeCbSet1(ByRef Spread1 As Object, ByRef iRow As Short, ByRef sCodeNo As String) As Short

        Dim rRec1 As DAO.Recordset
        Dim strSQL As String
        Dim iCodeCount As Short '98/03/10

        ' The table number is embedded as a double-quoted literal with inner double quotes
        ' doubled, unlike the other queries here, which use SqlText with single quotes. Codes come
        ' back in コード表示順 order.
        strSQL = "SELECT [コード],[コード内容] FROM CODE WHERE ((CODE.コード変換表ＮＯ= """ & Replace(sCodeNo, """", """""") & """)) ORDER BY コード表示順"

        rRec1 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '項目DBのオープン

        ' Index 0 is the blank entry, so codes start at 1: the first code row lands at combo index
        ' 1 and the third at 3.
        iCodeCount = 1                                                  '98/03/10

        ' Entry 0 is empty, so a chosen code can be cleared; the codes follow as "code   text".
        With Spread1
            ' Row and Col choose the cell whose combo list the TypeComboBoxIndex and
            ' TypeComboBoxString pairs below write, one entry per pair.
            .Row = iRow
            .Col = 3
            .TypeComboBoxIndex = 0
            .TypeComboBoxString = ""
            Do Until rRec1.EOF
                .TypeComboBoxIndex = iCodeCount
                .TypeComboBoxString = ConvStr(rRec1.Fields(0).Value) & Space(3) & ConvStr(rRec1.Fields(1).Value)
                iCodeCount = iCodeCount + 1
                rRec1.MoveNext()
            Loop
        End With
        rRec1.Close()
        ' True stored in a Short becomes -1. No other value is ever returned, and pSetSisetuData
        ' ignores the result.
        pCodeCbSet1 = True

    End Function

    '----------------------------------------------------------------------------------------
    'Name : pChkKoumoku
    '
    'Args : Spread1 - in - ByRef Variant - 施設情報用のスプレッドシートObject
    '
    'Return :
    '
    'Description :
    '        詳細条件印刷項目の選択に使う、項目の一覧を読み込み
    '
    'Calls :
    '
    'Calls from :
    '        fsm_sisetu2.fsm_Activate
    '        fsm_sisetu2.fsm_Resize
    '
    'Called by operation :
    '
    '
    '========================================================================================
    Public Function pChkKoumoku(ByRef Spread1 As Object) As Object
        Dim rRec1 As DAO.Recordset      '項目DBレコードセット
        Dim strSQL As String

        Dim start As Short
        Dim i As Short
        ' Index into gtypeCode; one entry per code item met so far, in grid order.
        Dim icCount As Short   'コード項目数(
        '作成：'98/03/10

        If giOyaKoFlg = EnuOyaKo.gintOya Then

            ' Uses the same flag '1' filter and 表示順 as pSetSisetuData, so record i matches grid
            ' row i. It also brings the type and digit limits used for checking each row.
            strSQL = "SELECT [入力時項目名], [ＤＢ項目名], [項目実際タイプ], [項目実際桁数（全体）], [項目実際桁数（小数）], [電子納品出力有無フラグ] " & _
                "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsOyaTableName(giOyaPos)) & "')) ORDER BY [表示順]"
            ' stHyo records which table the CopyData items belong to.
            CopyData.stHyo = gsOyaTableName(giOyaPos)
        ElseIf giOyaKoFlg = EnuOyaKo.gintKo Then

            strSQL = "SELECT [入力時項目名], [ＤＢ項目名], [項目実際タイプ], [項目実際桁数（全体）], [項目実際桁数（小数）], [電子納品出力有無フラグ] " & _
                "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsKoTableName(giKoPos)) & "')) ORDER BY [表示順]"
            CopyData.stHyo = gsKoTableName(giKoPos)
        ElseIf giOyaKoFlg = EnuOyaKo.gintMago Then
            strSQL = "SELECT [入力時項目名], [ＤＢ項目名], [項目実際タイプ], [項目実際桁数（全体）], [項目実際桁数（小数）], [電子納品出力有無フラグ] " & _
                "FROM komoku WHERE (([入力対象有無フラグ] = '1') AND ([ＤＢ表名] = '" & SqlText(gsMagoTableName(giMagoPos)) & "')) ORDER BY [表示順]"
            CopyData.stHyo = gsMagoTableName(giMagoPos)
        End If
        rRec1 = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset) '項目DBのオープン

        start = 1
        'コード項目用の配列サイズの初期化
        If giCode <> 0 Then
            ' gtypeCode gets indexes 0 to giCode, one more than the code items counted by
            ' pSetSisetuData. With giCode 0 the array is not resized, but there is then no code
            ' item to index it.
            ReDim gtypeCode(giCode)
        End If
        icCount = 0

        ' A child or grandchild is saved under its parent's keys; a parent takes its 附図対応番号 from
        ' the grid.
        gtypeTourokuKey.FuzuNo = gtypeSisetuKey.FuzuNo
        gtypeTourokuKey.Seri1 = gtypeSisetuKey.Seri1
        gtypeTourokuKey.Seri2 = gtypeSisetuKey.Seri2
        gtypeTourokuKey.Seri3 = gtypeSisetuKey.Seri3
        ' Clears the copy buffer before it is refilled from row 1.
        CopyData.Initialize()
        CopyData.iCnt = 0

        Dim vData As Object
        Dim vCode As Object
        Dim sData As String
        Dim iZen As Short       '項目実際桁数（全体）
        Dim iSyo As Short       '項目実際桁数（小数）
        Dim iPos As Integer     '小数点の位置
        ' i is both the grid row and the CopyData slot, and it starts at 1 because grid rows are
        ' numbered from 1.
        i = start
        Do Until rRec1.EOF
            ' Column 3 is the value and column 6 the code table number, both written by
            ' pSetSisetuData.
            Spread1.GetText(3, i, vData)
            Spread1.GetText(6, i, vCode)
            sData = Trim(ConvStr(vData))
            CopyData.Obj(0, i) = ConvStr(rRec1.Fields(0).Value)
            CopyData.Obj(1, i) = ConvStr(rRec1.Fields(1).Value)
            CopyData.Obj(2, i) = ConvStr(vData)
            CopyData.iCnt = i

            If ConvStr(vCode) <> "" Then
                ' A code item is "code   text": the code goes to this item, the text to the item
                ' after it, which must fit that item.
                iPos = InStr(sData, " ")
                ' A code with no space has no text: "01" gives Code "01" and an empty Naiyou.
                If iPos = 0 Then
                    gtypeCode(icCount).Code = sData
                    gtypeCode(icCount).Naiyou = ""
                Else
                    ' With "01   舗装", iPos is 3, so Code becomes "01" and Naiyou is Trim("   舗装"),
                    ' that is "舗装".
                    gtypeCode(icCount).Code = Left(sData, iPos - 1)
                    gtypeCode(icCount).Naiyou = Trim(Mid(sData, iPos))
                End If
                ' pChkCodeNaiyou finds the limits of the item the text will be saved into from
                ' this item's input-time name. A result of 1 fails the whole check at this row.
                If pChkCodeNaiyou(ConvStr(rRec1.Fields(0).Value), gtypeCode(icCount).Naiyou) = 1 Then GoTo ChkError
                ' gtypeCode entries follow the order of code items in the grid; pSisetuUpdate
                ' reads them back in that same order with its own counter.
                icCount = icCount + 1
            Else
                ' Every non-code item needs a total-digit count, since CShort of NULL fails; a
                ' NULL decimal count is taken as 0.
                iZen = CShort(rRec1.Fields(3).Value)
                iSyo = CShort(IIf(IsDBNull(rRec1.Fields(4).Value), 0, rRec1.Fields(4).Value))
                Select Case ConvStr(rRec1.Fields(2).Value)   '項目実際タイプ
                    Case "9"
                        ' A number, with at most total - decimals digits before the point and
                        ' decimals after it; "?", "*" and "#" pass.
                        sData = StrConv(sData, VbStrConv.Narrow)
                        ' Worked case with total 5 and decimals 2: "123" passes (3 ≤ 5 - 2),
                        ' "1234" fails, "12.34" passes with two decimals and "12.345" fails with
                        ' three. With decimals 0, any point fails.
                        If sData <> "" And sData <> "?" And sData <> "*" And sData <> "#" Then
                            If Not IsNumeric(sData) Then GoTo ChkError
                            iPos = InStr(sData, ".")
                            If iPos = 0 Then
                                If Len(sData) > iZen - iSyo Then GoTo ChkError
                            ElseIf iSyo = 0 Or iPos - 1 > iZen - 1 Or Len(sData) - iPos > iSyo Then
                                GoTo ChkError
                            End If
                        End If
                    Case "X"
                        ' Counted after narrowing, so a full-width "ＡＢ" counts as length 2 against
                        ' the total.
                        If Len(StrConv(sData, VbStrConv.Narrow)) > iZen Then GoTo ChkError
                    Case "N"
                        ' Counted in bytes, two for each wide character.
                        If Len(StrConv(sData, VbStrConv.Wide)) * 2 > iZen Then GoTo ChkError
                End Select
            End If
            ' Only at parent level does the grid value become the 附図対応番号 the record is saved
            ' under. pSisetuUpdate writes it into IMAGE and compares it with the old key before
            ' renaming image folders.
            If giOyaKoFlg = EnuOyaKo.gintOya And ConvStr(rRec1.Fields(1).Value) = "附図対応番号" Then
                gtypeTourokuKey.FuzuNo = sData
            End If
            i = i + 1
            rRec1.MoveNext()
        Loop
        ' Every row passed, so 0 is returned with CopyData, gtypeCode and gtypeTourokuKey fully
        ' set.
        rRec1.Close()

        Return 0

' Reached on the first failing row; 1 is returned. CopyData, gtypeCode and the key hold whatever
' was set up to and including that row.
ChkError:
        rRec1.Close()
        Return 1

    End Function


    '----------------------------------------------------------------------------------------
    'Name : pSisetuUpdate
    '
    'Args : Spread1 - in - ByRef Variant - 施設情報用のスプレッドシートObject
    '
    'Return :
    '
    'Description :
    '        施設情報用スプレッドシートの情報を保存する
    '
    'Calls :
    '
    'Calls from : fsm_sisetu2.fsm_Update
    '
    'Called by operation :
    '
    '----------------------------------------------------------------------------------------
    '
    '変 更： 97/04/09   ２段目のヘッダー項目削除に伴う変更
    '        97/04/27   Variant型へのセル内容代入処理の修正
    '                   使用していない親子削除の処理を削除
    '========================================================================================
    Public Function pSisetuUpdate(ByRef Spread1 As Object) As Object

        Dim rRec1 As DAO.Recordset      '施設DBレコードセット
        Dim rRec2 As DAO.Recordset      '項目DBレコードセット
        ' parentResc and koParentResc are opened only when a flag 3 or flag 4 item is met, and are
        ' closed at the end only in that case.
        Dim parentResc As DAO.Recordset     '親レコードセット
        Dim koParentResc As DAO.Recordset   '子レコードセット
        Dim strSQL As String            '施設DBへSQL
        Dim strSQL2 As String           '項目DBへSQL

        Dim i As Integer
        Dim iStartCol As Integer
        Dim iCols As Integer

        Dim sKoumoku As String
        Dim sFilePath As String
        Dim fsTest As Scripting.FileSystemObject
        ' The FileSystemObject is used only at parent level, to rename image folders.
        fsTest = New Scripting.FileSystemObjectClass


        '-- 施設DB、項目DBのオープン
        Select Case giOyaKoFlg

            Case EnuOyaKo.gintOya
                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsOyaTableName(giOyaPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsOyaKousyuName(giOyaPos)) & "')"
                strSQL = strSQL & ")"

                ' Takes every item not flagged '0', so inherited (3, 4) and numbering (7 to 9)
                ' items are walked too, in the same 表示順 as the grid rows.
                strSQL2 = "SELECT [ＤＢ項目名],[入力時項目名],[ＤＢ項目タイプ],[入力対象有無フラグ] " &
                          "FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & _
                          SqlText(gsOyaTableName(giOyaPos)) & "') OR ([入力時項目名] = '工種番号' )) ORDER BY [表示順]"

                Dim wSql As String
                ' Runs on every parent save before the record itself is written, whether or not
                ' the 附図対応番号 changed. IMAGE rows are matched by 工事番号, 工種番号 and 整理番号１, so they
                ' follow the parent's new 附図対応番号, or NULL when it is empty.
                wSql = "UPDATE IMAGE SET"
                If gtypeTourokuKey.FuzuNo <> "" Then
                    wSql = wSql & " [附図対応番号] = '" & SqlText(gtypeTourokuKey.FuzuNo) & "'"
                Else
                    wSql = wSql & " [附図対応番号] = NULL "
                End If
                wSql = wSql & " WHERE [工事番号] = '" & SqlText(gtypeSisetuKey.kojiNo) & "'"
                wSql = wSql & "   AND [工種番号] = '" & SqlText(gsOyaKousyuName(giOyaPos)) & "'"
                wSql = wSql & "   AND [整理番号１] = '" & SqlText(gtypeSisetuKey.Seri1) & "'"
                gSisetuDB.Execute(wSql)

                ' Image folders are named 附図対応番号 + 整理番号１ + "1" or "2" under TEMP\工事番号\工種番号. "?" is
                ' replaced by "_" because it cannot appear in a Windows path. They are renamed only when
                ' the 附図対応番号 changes.
                If gtypeTourokuKey.FuzuNo <> gtypeSisetuKey.FuzuNo And fsTest.FolderExists( _
                        ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                         gsOyaKousyuName(giOyaPos) & "\" & gtypeSisetuKey.FuzuNo & gtypeSisetuKey.Seri1 & "1", "?", "_"))) _
                Then

                    ' FileSystemObject.MoveFolder raises an error when the destination already
                    ' exists or is the source itself.
                    fsTest.MoveFolder( _
                        ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                         gsOyaKousyuName(giOyaPos) & "\" & gtypeSisetuKey.FuzuNo & gtypeSisetuKey.Seri1 & "1", "?", "_")), _
                        ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                                 gsOyaKousyuName(giOyaPos) & "\" & gtypeTourokuKey.FuzuNo & _
                                 gtypeSisetuKey.Seri1 & "1", "?", "_")))
                End If
                ' Same rename for the folder ending in "2". With 工事番号 K1, 工種番号 A, 整理番号１ S1 and
                ' 附図対応番号 changing from F? to G, TEMP\K1\A\F_S12 becomes TEMP\K1\A\GS12.
                If gtypeTourokuKey.FuzuNo <> gtypeSisetuKey.FuzuNo And fsTest.FolderExists(ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                         gsOyaKousyuName(giOyaPos) & "\" & gtypeSisetuKey.FuzuNo & gtypeSisetuKey.Seri1 & "2", "?", "_"))) _
                Then

                    fsTest.MoveFolder( _
                        ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                         gsOyaKousyuName(giOyaPos) & "\" & gtypeSisetuKey.FuzuNo & _
                         gtypeSisetuKey.Seri1 & "2", "?", "_")), _
                        ConvStr(Replace(gsAppFPath & "\TEMP\" & gtypeSisetuKey.kojiNo & "\" & _
                         gsOyaKousyuName(giOyaPos) & "\" & gtypeTourokuKey.FuzuNo & _
                         gtypeSisetuKey.Seri1 & "2", "?", "_")))
                End If

            ' Child and grandchild saves touch neither IMAGE nor the image folders.
            Case EnuOyaKo.gintKo

                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsKoTableName(giKoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsKoKousyuName(giKoPos)) & "')"
                strSQL = strSQL & ")"

                strSQL2 = "SELECT [ＤＢ項目名],[入力時項目名],[ＤＢ項目タイプ],[入力対象有無フラグ] " &
                          "FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & _
                          SqlText(gsKoTableName(giKoPos)) & "') OR ([入力時項目名] = '工種番号' )) ORDER BY [表示順]"


            Case EnuOyaKo.gintMago
                strSQL = "SELECT * "
                strSQL = strSQL & "FROM  [" & gsMagoTableName(giMagoPos) & "] "
                strSQL = strSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    strSQL = strSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    strSQL = strSQL & "AND ((附図対応番号) IS NULL) "
                End If
                strSQL = strSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                strSQL = strSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "') "
                strSQL = strSQL & "AND ((整理番号３)='" & SqlText(gtypeSisetuKey.Seri3) & "')"
                strSQL = strSQL & "AND ((工種番号)='" & SqlText(gsMagoKousyuName(giMagoPos)) & "')"
                strSQL = strSQL & ")"

                strSQL2 = "SELECT [ＤＢ項目名],[入力時項目名],[ＤＢ項目タイプ],[入力対象有無フラグ] " &
                          "FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & _
                          SqlText(gsMagoTableName(giMagoPos)) & "') OR ([入力時項目名] = '工種番号' )) ORDER BY [表示順]"

        End Select

        ' rRec1 is the record being saved: its first match when modifying, or the recordset to add
        ' to when new.
        rRec1 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        rRec2 = gprDB.OpenRecordset(strSQL2, DAO.RecordsetTypeEnum.dbOpenDynaset)

        ' iCols follows the grid row and advances only on flag 1 items, since only those are in
        ' the grid.
        iCols = 1            '項目DBのレコード位置を表す変数の初期化

        ' Edit or AddNew must come before the field writes below; the Update after the loop
        ' commits them.
        If giShisetu = EnuShisetu.gintModify Then
            rRec1.Edit()
        ElseIf giShisetu = EnuShisetu.gintNew Then
            rRec1.AddNew()
        End If

        Dim code As Integer
        Dim gHyoCode As Short
        Dim gf_parent As Short
        Dim wFields As String
        Dim wNaiyou As String

        code = 0
        gHyoCode = 0
        gf_parent = 0
        ' Dispatches on 入力対象有無フラグ: 1 takes the grid value, 2 the code text, 3 a field of the
        ' parent record, 4 a field of the child record, and 7 to 9 record numbers. Any other flag
        ' writes nothing.
        While Not rRec2.EOF     '全てのレコードの検索
            wFields = ConvStr(rRec2.Fields(0).Value)   '========= Variant型のDB項目をString型へ変換
            ' The item name is changed to the table's column spelling before any field access, so
            ' 中央分離帯幅 receives the value.
            If wFields = "中央分離体幅" Then
                wFields = "中央分離帯幅"
            End If
            ' 98.09.30 Upd S
            wNaiyou = ""
            If CInt(rRec2.Fields(3).Value) = 1 Then
                ' The grid row of this item: a code item gives its code, any other its text.
                Dim vData As Object
                ' Column 6 marks a code item, whose code was split out into gtypeCode(code) by
                ' pChkKoumoku, so that check must have run and passed first.
                Spread1.GetText(6, iCols, vData)
                If ConvStr(vData) <> "" Then
                    ' code is not advanced here. The flag 2 item that follows takes
                    ' gtypeCode(code).Naiyou and advances it, so each code item must be followed
                    ' in 表示順 by its flag 2 text item before the next code item.
                    wNaiyou = gtypeCode(code).Code
                Else
                    Spread1.GetText(3, iCols, vData)
                    wNaiyou = Trim(ConvStr(vData))
                    ' A number is checked in its narrow form, and saved so.
                    If ConvStr(rRec2.Fields(2).Value) = "9" Then wNaiyou = StrConv(wNaiyou, VbStrConv.Narrow)
                End If
                Dim w_kubuncode As String
                w_kubuncode = ConvStr(rRec2.Fields(2).Value)
                ' An empty value is stored as NULL for types 9 and X; D and L items are left as
                ' they are.
                If w_kubuncode = "9" Then
                    If wNaiyou = "" Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        ' 98.10.05 Upd S
                        rRec1.Fields(wFields).Value = wNaiyou
                        ' 98.10.05 Upd E
                    End If
                ElseIf w_kubuncode = "X" Then
                    If wNaiyou = "" Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        ' 98.10.05 Upd S
                        rRec1.Fields(wFields).Value = wNaiyou
                        ' 98.10.05 Upd E
                    End If
                ElseIf w_kubuncode = "D" Then
                ElseIf w_kubuncode = "L" Then
                End If
                iCols = iCols + 1
            ElseIf CInt(rRec2.Fields(3).Value) = 2 Then
                ' An empty text sets the field to NULL whatever its type.
                wNaiyou = gtypeCode(code).Naiyou      'コード内容取得
                code = code + 1
                If wNaiyou <> "" Then
                    Dim w_kubuncode As String
                    w_kubuncode = ConvStr(rRec2.Fields(2).Value)
                    If w_kubuncode = "9" Then
                        rRec1.Fields(wFields).Value = wNaiyou
                    ElseIf w_kubuncode = "X" Then
                        rRec1.Fields(wFields).Value = wNaiyou
                    ElseIf w_kubuncode = "D" Then
                    ElseIf w_kubuncode = "L" Then
                    End If
                Else
                    rRec1.Fields(wFields).Value = System.DBNull.Value
                End If
            ElseIf CInt(rRec2.Fields(3).Value) = 3 Then
                ' The parent record is found once, by the old key in gtypeSisetuKey, and reused
                ' for every later flag 3 item.
                If gHyoCode = 0 Then
                    Dim parentSQL As String
                    parentSQL = "SELECT * "
                    parentSQL = parentSQL & "FROM  [" & gsOyaTableName(giOyaPos) & "] "
                    parentSQL = parentSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                    If gtypeSisetuKey.FuzuNo <> "" Then
                        parentSQL = parentSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                    Else
                        parentSQL = parentSQL & "AND ((附図対応番号) IS NULL) "
                    End If
                    parentSQL = parentSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "')"
                    parentSQL = parentSQL & "AND ((工種番号)='" & SqlText(gsOyaKousyuName(giOyaPos)) & "')"
                    parentSQL = parentSQL & ")"

                    parentResc = gSisetuDB.OpenRecordset(parentSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    gHyoCode = 1
                End If

                Dim w_kubuncode As String
                w_kubuncode = ConvStr(rRec2.Fields(2).Value)
                If w_kubuncode = "9" Then
                    If IsDBNull(parentResc.Fields(wFields).Value) Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        rRec1.Fields(wFields).Value = parentResc.Fields(wFields).Value
                    End If
                ElseIf w_kubuncode = "X" Then
                    If IsDBNull(parentResc.Fields(wFields).Value) Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        rRec1.Fields(wFields).Value = parentResc.Fields(wFields).Value
                    End If
                ElseIf w_kubuncode = "D" Then
                ElseIf w_kubuncode = "L" Then
                End If
            ElseIf CInt(rRec2.Fields(3).Value) = 4 Then

                ' The same one-time lookup for the child record at the current child position,
                ' read by flag 4 items.
                If gf_parent = 0 Then

                    Dim parentSQL As String
                    parentSQL = "SELECT * "
                    parentSQL = parentSQL & "FROM  [" & gsKoTableName(giKoPos) & "] "
                    parentSQL = parentSQL & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                    If gtypeSisetuKey.FuzuNo <> "" Then
                        parentSQL = parentSQL & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                    Else
                        parentSQL = parentSQL & "AND ((附図対応番号) IS NULL) "
                    End If
                    parentSQL = parentSQL & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                    parentSQL = parentSQL & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "')"
                    parentSQL = parentSQL & "AND ((工種番号)='" & SqlText(gsKoKousyuName(giKoPos)) & "')"
                    parentSQL = parentSQL & ")"

                    koParentResc = gSisetuDB.OpenRecordset(parentSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    gf_parent = 1
                End If

                Dim w_kubuncode As String
                w_kubuncode = ConvStr(rRec2.Fields(2).Value)
                If w_kubuncode = "9" Then
                    If IsDBNull(koParentResc.Fields(wFields).Value) Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        rRec1.Fields(wFields).Value = koParentResc.Fields(wFields).Value
                    End If
                ElseIf w_kubuncode = "X" Then
                    If IsDBNull(koParentResc.Fields(wFields).Value) Then
                        rRec1.Fields(wFields).Value = System.DBNull.Value
                    Else
                        rRec1.Fields(wFields).Value = koParentResc.Fields(wFields).Value
                    End If
                ElseIf w_kubuncode = "D" Then
                ElseIf w_kubuncode = "L" Then
                End If



            ElseIf CInt(rRec2.Fields(3).Value) = 7 Or CInt(rRec2.Fields(3).Value) = 8 Or CInt(rRec2.Fields(3).Value) = 9 Then
                ' A new number is issued only when giShisetu is 0; otherwise the current keys are
                ' carried into gtypeTourokuKey unchanged.
                If giShisetu = 0 Then
                    ' The flag value 7, 8 or 9 is passed as text and chooses which 整理番号 pSeiriNo
                    ' fills, both in the record and in gtypeTourokuKey.
                    Call pSeiriNo(rRec1, CStr(rRec2.Fields(3).Value))
                Else
                    gtypeTourokuKey.Seri1 = gtypeSisetuKey.Seri1
                    gtypeTourokuKey.Seri2 = gtypeSisetuKey.Seri2
                    gtypeTourokuKey.Seri3 = gtypeSisetuKey.Seri3
                End If
            End If

            ' 98.09.30 Upd E
            rRec2.MoveNext()          '項目DBの次のレコードへ

        End While

        '--'98/02/20
        If gsTikenName <> "" Then
            ' The names come from pGetTikenName. An empty name leaves the field as it was, while
            ' the three codes are always written.
            rRec1.Fields("地建").Value = gsTikenName
        End If
        rRec1.Fields("地建Ｃ").Value = gsTikenCode
        '--
        If gsJimshoName <> "" Then
            rRec1.Fields("事務所").Value = gsJimshoName
        End If
        rRec1.Fields("事務所Ｃ").Value = gsJimshoCode
        '--
        If gsShutyoName <> "" Then
            rRec1.Fields("出張所").Value = gsShutyoName
        End If

        rRec1.Fields("出張所Ｃ").Value = gsShutyoCode
        '----

        '98/04/16
        If giShisetu = EnuShisetu.gintNew Then
            ' When the field reports DAO type 8 it receives the Date Today; otherwise it gets the
            ' day as upper-cased dd-mmm-yy text. The same rule applies to 修正日付 on modify.
            If rRec1.Fields("初期登録日付").Type = 8 Then
                ' 99/02/12 заменено, что бы время не попадало в БД
                rRec1.Fields("初期登録日付").Value = Today
            Else
                rRec1.Fields("初期登録日付").Value = UCase(Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "dd-mmm-yy"))
            End If
        ElseIf giShisetu = EnuShisetu.gintModify Then
            If rRec1.Fields("修正日付").Type = 8 Then
                ' 99/02/12 заменено, что бы время не попадало в БД
                rRec1.Fields("修正日付").Value = Today
            Else
                rRec1.Fields("修正日付").Value = UCase(Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "dd-mmm-yy"))
            End If
        End If


        ' 工事番号 always comes from gtypeTourokuKey, not from a grid item; 工種番号 comes from the
        ' level's list at the current position.
        rRec1.Fields("工事番号").Value = gtypeTourokuKey.kojiNo
        Select Case giOyaKoFlg
            Case EnuOyaKo.gintOya
                rRec1.Fields("工種番号").Value = gsOyaKousyuName(giOyaPos)
                ' A parent gets 出力フラグ "0" on every save, new or modified.
                rRec1.Fields("出力フラグ").Value = "0"
            Case EnuOyaKo.gintKo
                rRec1.Fields("工種番号").Value = gsKoKousyuName(giKoPos)
            Case EnuOyaKo.gintMago
                rRec1.Fields("工種番号").Value = gsMagoKousyuName(giMagoPos)
        End Select

        ' Commits the Edit or AddNew. After an Edit, rRec1 still sits on the saved record, which
        ' the propagation below reads.
        rRec1.Update()

        '-- 複数工種親の整理番号２振り直し
        If giShisetu = EnuShisetu.gintModify And giOyaKoFlg = EnuOyaKo.gintOya Then
            ' Only a modified parent or child pushes its inherited fields down to the records
            ' under it; a new record goes no further.
            Call pSisetuUpdateOya(rRec1)
        ElseIf giShisetu = EnuShisetu.gintModify And giOyaKoFlg = EnuOyaKo.gintKo Then
            Call pSisetuUpdateKo(rRec1)
        End If

        rRec1.Close()
        rRec2.Close()
        If gHyoCode = 1 Then
            parentResc.Close()
        End If
        If gf_parent = 1 Then
            koParentResc.Close()
        End If
        ' Clearing gtypeCode means pChkKoumoku must run again before the next save.
        gtypeCode = Nothing
        Return Nothing

    End Function




    '----------------------------------------------------------------------------------------
    'Name        : pGetTikenName
    '
    'Description : 地建、事務所、出張所の名称を取得し、変数
    '----------------------------------------------------------------------------------------
    Public Function pGetTikenName() As Boolean
        Dim rRec As DAO.Recordset
        Dim sSpaceSisetuCode As String
        Dim sSpaceJimsyoCode As String
        Dim sSpaceShutyoCode As String

        '--- codeDBの検索key
        Dim sSisetuCode As String
        Dim sJimsyoCode As String
        Dim sShutyoCode As String

        Try
            ' Codes are padded to one length, so each level has its own key. With 地建 01, 事務所 02
            ' and 出張所 03 the keys are 010000, 010200 and 010203.
            sSpaceSisetuCode = gsTikenCode & "0000"
            sSpaceJimsyoCode = gsTikenCode & gsJimshoCode & "00"
            sSpaceShutyoCode = gsTikenCode & gsJimshoCode & gsShutyoCode

            Dim strSql As String = "SELECT [コード内容], [コード] FROM CODE WHERE ([コード変換表NO] = 'AM999906')"

            ' Every row of code table AM999906 is scanned, and one row may match any of the three
            ' keys.
            rRec = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' 地建の値を 最初から最後までちぇっくする
            While Not rRec.EOF
                ' 地建名の捜索
                sSisetuCode = ConvStr(rRec.Fields(1).Value)
                ' If several rows match, the last one wins; if none matches, the global keeps its
                ' earlier value.
                If sSisetuCode = sSpaceSisetuCode Then
                    ' 地建名を変数に捕獲
                    gsTikenName = ConvStr(rRec.Fields(0).Value)
                End If

                ' 事務所名の捜索
                sJimsyoCode = ConvStr(rRec.Fields(1).Value)
                If sJimsyoCode = sSpaceJimsyoCode Then
                    ' 事務所名を変数に捕獲
                    gsJimshoName = ConvStr(rRec.Fields(0).Value)
                End If

                ' 出張所名の捜索
                sShutyoCode = ConvStr(rRec.Fields(1).Value)
                If sShutyoCode = sSpaceShutyoCode Then
                    ' 出張所名を変数に捕獲
                    gsShutyoName = ConvStr(rRec.Fields(0).Value)
                End If

                rRec.MoveNext()
            End While

            ' True only after the whole table was scanned without error.
            pGetTikenName = True

        Catch ex As Exception
            ' Any error shows a message box and returns False, leaving the names as far as they
            ' were set.
            MsgBox("地建名・事務所名・出張所名の取得に失敗しました。(Module3:pGetTikenName() " & ex.Message & ")", MsgBoxStyle.Exclamation)
            pGetTikenName = False
            Exit Function
        End Try
    End Function


    '----------------------------------------------------------------------------------------
    'Name        : pChkOyaFields
    '
    'Args        : rRec    名称欄出力の取得
    '              strFiels　　最終DBフィールド
    '              sDbName     親テーブル表名
    'Description : 表（親）DBの登録済みフィールド数を取得し、フィールド名をセット
    '----------------------------------------------------------------------------------------
    Public Sub pChkOyaFields(ByVal rRec As DAO.Recordset, ByRef strFileds() As String, ByVal sDbName As String)

        Dim i As Integer
        Dim j As Integer
        Dim sStrOya(7) As String    '親テーブル登録済みフィールド名
        Dim f_ As Boolean           '存在確認フラグ
        Dim rprRec As DAO.Recordset
        Dim strSql As String

        Try
            ' strFileds must have indexes 1 to 7. They are cleared first, so any failure below
            ' leaves empty names rather than the previous table's.
            For i = 1 To 7
                strFileds(i) = ""
            Next i

            ' Exit Sub inside Try still runs the Finally block, so pPrCloseDB is called even when
            ' opening failed.
            If pPrOpenDB() = False Then Exit Sub

            '-- 表(hyo)DBの名称欄出力有無フラグ取得
            strSql = "SELECT 名称欄出力項目フラグ FROM hyo WHERE [ＤＢ表名] = '" & SqlText(sDbName) & "'"
            rprRec = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' The hyo flag picks the slot 5 column: 1 名称, 2 市区町村, 3 市区町村自. Any other value leaves
            ' slot 5 unset, so it matches no field and stays empty; a missing hyo row or a
            ' non-numeric flag throws and ends in the Catch.
            Select Case Integer.Parse(ConvStr(rprRec.Fields(0).Value))
                Case 1  ''-- 名称（名称3）
                    sStrOya(5) = "名称"

                Case 2  '-- 市区町村
                    sStrOya(5) = "市区町村"

                Case 3  '-- 市区町村（市区町村（自動挿入フィールド））
                    sStrOya(5) = "市区町村自"

            End Select

            ' Slots 1 to 7 become grid columns 2 to 8 in pGetOyaSisetu.
            sStrOya(1) = "附図対応番号"
            sStrOya(2) = "路線"
            sStrOya(3) = "百米標自"
            sStrOya(4) = "距離自"
            sStrOya(6) = "工事区分"
            sStrOya(7) = "整理番号１"

            '-- フィールドの存在チェック
            For i = 1 To 7
                ' A name is kept only if rRec has a field of exactly that name.
                f_ = False
                For j = 1 To rRec.Fields.Count
                    If rRec.Fields(j - 1).Name = sStrOya(i) Then
                        f_ = True
                        Exit For
                    End If
                Next j
                If f_ = True Then
                    strFileds(i) = sStrOya(i)
                End If
            Next i

            f_ = False
            ' For 百米標自 and 距離自, when missing, the name without its last character (百米標, 距離) is
            ' tried instead.
            For i = 3 To 4
                If strFileds(i) = "" _
                Then
                    For j = 1 To rRec.Fields.Count
                        If rRec.Fields(j - 1).Name = Left(sStrOya(i), Len(sStrOya(i)) - 1) _
                        Then
                            f_ = True
                            Exit For
                        End If
                    Next j
                    If f_ = True Then
                        strFileds(i) = Left(sStrOya(i), Len(sStrOya(i)) - 1)
                    End If
                End If
            Next i

            rprRec.Close()

        Catch ex As Exception
            MsgBox("親フィールド確認でエラーが発生しました。(Module3:pChkOyaFields() " & ex.Message & ")", MsgBoxStyle.Critical)
            Exit Sub
        Finally
            ' Runs on success, on failure and on the early exit alike.
            Call pPrCloseDB()
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    '   機能  : 施設一覧表の作成(親専用)
    '   返り値: TRUE - 設定成功, FALSE - 設定失敗
    '--------------------------------------------------------------------------------
    '   機能説明
    '   
    '   引数　： grid1     : IN/OUT : 工事一覧表
    '   
    '   備考  : 
    '   
    '--------------------------------------------------------------------------------
    '   作成日：
    '   変更日：98/03/09    履歴識別によらない
    '--------------------------------------------------------------------------------
    Public Function pGetOyaSisetu(ByRef grid1 As System.Windows.Forms.DataGridView) As Boolean

        Dim rec As DAO.Recordset        '親DBレコードセット
        Dim strSql As String
        Dim i As Integer
        Dim j As Integer
        Dim spCount As Integer          'スプレット・シートの行カウンター'98/03/04
        Dim sData As String             '百米標と距離自動差し込み
        Dim sField(7) As String    '親テーブル登録済みフィールド名

        Try
            ' The wait cursor is reset in Finally, whatever happens.
            Cursor.Current = Cursors.WaitCursor

            spCount = 0  '98/03/04

            '-- 施設DBオープン
            If pSisetuOpenDB() = False Then
                pGetOyaSisetu = False   '処理成功/失敗
                Exit Function
            End If

            '98/03/09, '98/06/19
            grid1.RowCount = 0

            '-- 全親工種の取得
            For i = 0 To giOyaTableSu - 1

                ' Rows of every parent table for the 工事 in gsKojiArray(1), ordered by 附図対応番号 and
                ' then 工事区分Ｃ within each table; tables follow one another in gsOyaTableName order.
                strSql = "SELECT * FROM [" & gsOyaTableName(i) _
                    & "]  WHERE ( [工事番号] = '" _
                    & SqlText(gsKojiArray(1)) _
                    & "' AND [工種番号] = '" _
                    & SqlText(gsOyaKousyuName(i)) _
                    & "') ORDER BY [工種番号],[附図対応番号],[工事区分Ｃ]"

                rec = gSisetuDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)

                '98/03/05から---------'98/06/19
                If rec.EOF = False Then
                    ' RecordCount needs MoveLast in a dynaset. The grid grows by each table's
                    ' count before its rows are written, so spCount always points at an existing
                    ' row.
                    rec.MoveLast(0)
                    grid1.RowCount = grid1.RowCount + rec.RecordCount
                    rec.MoveFirst()
                End If
                '-------------------------------
                While (rec.EOF = False) '98/06/19
                    '98/03/05---------------'98/06/19

                    With grid1

                        ' Selected rows keep black on white, so selecting a row does not change
                        ' how it looks.
                        .Rows(spCount).DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
                        .Rows(spCount).DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White

                        ' Column 0 starts unchecked, and column 1 shows the 工種 of the table.
                        .Item(0, spCount).Value = False
                        .Item(1, spCount).Value = gsOyaKousyu(i)

                        '親フィールドの存在をチェックする
                        Call pChkOyaFields(rec, sField, gsOyaTableName(i))

                        ' pChkOyaFields runs for every row, opening and closing the pr DB each
                        ' time. sField(j) goes to column j + 1, and a field the table lacks shows
                        ' an empty string.
                        For j = 1 To 7

                            If sField(j) <> "" Then

                                    If sField(j) <> "百米標自" And sField(j) <> "距離自" Then
                                        ' Other fields show NULL as an empty string.
                                        If IsDBNull(rec.Fields(sField(j)).Value) Then
                                            sData = ""
                                        Else
                                            sData = rec.Fields(sField(j)).Value
                                        End If

                                    Else
                                        sData = ""
                                        ' 百米標自 and 距離自 show NULL as a single space instead.
                                        For k As Integer = 0 To rec.Fields.Count - 1
                                            If rec.Fields(k).Name = sField(j) Then
                                                If sField(j) = "百米標自" Then
                                                    If IsDBNull(rec.Fields("百米標自").Value) Then
                                                        sData = " "
                                                    Else
                                                        sData = rec.Fields("百米標自").Value
                                                    End If
                                                Else
                                                    If IsDBNull(rec.Fields("距離自").Value) Then
                                                        sData = " "
                                                    Else
                                                        sData = rec.Fields("距離自").Value
                                                    End If
                                                End If
                                                Exit For
                                            End If
                                        Next

                                        If sData = "" Then
                                            If sField(j) = "百米標" Then
                                                If IsDBNull(rec.Fields("百米標").Value) Then
                                                    sData = " "
                                                Else
                                                    sData = rec.Fields("百米標").Value
                                                End If
                                            Else
                                                If IsDBNull(rec.Fields("距離").Value) Then
                                                    sData = " "
                                                Else
                                                    sData = rec.Fields("距離").Value
                                                End If
                                            End If
                                        End If

                                    End If

                                '99/03/18-ｯの一片到達転写を改めます・・・B>
                            Else
                                sData = ""
                            End If

                            .Item(j + 1, spCount).Value = sData
                            '-----------------------------------
                            '99/03/18-ｯの一片到達転写を改めます・・・E>

                        Next j
                    End With


                    rec.MoveNext()
                    ' spCount runs on across tables, so each table's rows follow the previous
                    ' table's.
                    spCount = spCount + 1
                End While

                rec.Close()

            Next i

            ' No cell is left selected after filling.
            grid1.CurrentCell = Nothing

            pGetOyaSisetu = True    '処理成功

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("施設一覧表作成(親専用)でエラーが発生しました。" & ex.Message)
            pGetOyaSisetu = False   '処理失敗
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    '----------------------------------------------------------------------------------------
    'Name : pSeiriNo
    '
    'Args : sFlg - in - ByRef String - 更新対象項目
    '
    'Return :
    '
    'Description : 整理番号を自動で採番  '97/10/06  復活
    '----------------------------------------------------------------------------------------
    Public Function pSeiriNo(ByRef rRec As DAO.Recordset, ByRef sFlg As String) As Integer
        Dim i As Short
        Dim iCount As Integer
        Dim rRec2 As DAO.Recordset
        Dim strSQL As String
        Dim sAddNo As String
        Dim sData As String
        Dim strNo As String
        Dim sNowYear As String

        ' Finds the highest existing number at the record's level and adds one, formatted to four
        ' digits; sFlg then decides which key receives it.
        Select Case giOyaKoFlg
            Case EnuOyaKo.gintOya

                '対象工事での整理番号１の最大値を取得 97/03/31
                sNowYear = Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "yyyy")
                i = 0

                ' Only 整理番号１ values made of the current year and four digits count, so numbering
                ' restarts each year. With a highest value yyyy0012, Mid from position 5 gives
                ' 0012, i is 12 and the new key is yyyy0013; with none it is yyyy0001.
                strSQL = "SELECT Max(整理番号１) FROM  [" & gsOyaTableName(giOyaPos) & "] WHERE (((工事番号)= '" & SqlText(gtypeTourokuKey.kojiNo) & "') AND ((工種番号)='" & SqlText(gsOyaKousyuName(giOyaPos)) & "')AND ((整理番号１) Like '" & sNowYear & "####'))"

                rRec2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rRec2.Fields(0).Value) Then
                    i = 0
                Else
                    sAddNo = Mid(ConvStr(rRec2.Fields(0).Value), 5)
                    i = CShort(sAddNo)
                End If

                iCount = i + 1
                strNo = CStr(iCount)

                sData = Microsoft.VisualBasic.Compatibility.VB6.Format(strNo, "0000")

            Case EnuOyaKo.gintKo

                '対象工事での整理番号２の最大値を取得
                strSQL = "SELECT Max(整理番号２) FROM  [" & gsKoTableName(giKoPos) & "] WHERE (((工事番号)= '" & SqlText(gtypeTourokuKey.kojiNo) & "') AND " & IIf(gtypeTourokuKey.FuzuNo <> "", "((附図対応番号)='" & SqlText(gtypeTourokuKey.FuzuNo) & "')", "((附図対応番号) IS NULL)") & " AND ((整理番号１)='" & SqlText(gtypeTourokuKey.Seri1) & "') AND ((工種番号)='" & SqlText(gsKoKousyuName(giKoPos)) & "'))"

                ' The search uses gtypeTourokuKey, the key the record is being saved under,
                ' including a 附図対応番号 changed on this save.
                rRec2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' No child yet under that key gives 0001; a highest 0009 gives 10, formatted as
                ' 0010.
                If IsDBNull(rRec2.Fields(0).Value) Then
                    sData = "0001"
                Else
                    sAddNo = ConvStr(rRec2.Fields(0).Value)
                    strNo = CStr(CShort(sAddNo) + 1)
                    sData = Microsoft.VisualBasic.Compatibility.VB6.Format(strNo, "0000")
                End If

            Case EnuOyaKo.gintMago

                '対象工事での整理番号３の最大値を取得
                strSQL = "SELECT Max(整理番号３) FROM  [" & gsMagoTableName(giMagoPos) & "] WHERE (((工事番号)= '" & SqlText(gtypeTourokuKey.kojiNo) & "') AND " & IIf(gtypeTourokuKey.FuzuNo <> "", "((附図対応番号)='" & SqlText(gtypeTourokuKey.FuzuNo) & "')", "((附図対応番号) IS NULL)") & " AND ((整理番号１)='" & SqlText(gtypeTourokuKey.Seri1) & "') AND ((整理番号２)='" & SqlText(gtypeTourokuKey.Seri2) & "') AND ((工種番号)='" & SqlText(gsMagoKousyuName(giMagoPos)) & "'))"

                rRec2 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rRec2.Fields(0).Value) Then
                    sData = "0001"
                Else
                    sAddNo = ConvStr(rRec2.Fields(0).Value)
                    strNo = CStr(CShort(sAddNo) + 1)
                    sData = Microsoft.VisualBasic.Compatibility.VB6.Format(strNo, "0000")
                End If
        End Select

        ' sFlg arrives as "7", "8" or "9" and is compared with numbers under Option Strict Off.
        ' The number is stored both in the record and in gtypeTourokuKey, so the caller sees the
        ' new key.
        Select Case sFlg
            Case 7
                ' Only 整理番号１ carries the year prefix; sNowYear is set only in the parent case.
                gtypeTourokuKey.Seri1 = sNowYear & sData
                rRec.Fields("整理番号１").Value = gtypeTourokuKey.Seri1
            Case 8
                gtypeTourokuKey.Seri2 = sData
                rRec.Fields("整理番号２").Value = gtypeTourokuKey.Seri2
            Case 9
                gtypeTourokuKey.Seri3 = sData
                rRec.Fields("整理番号３").Value = gtypeTourokuKey.Seri3
        End Select

        rRec2.Close()
    End Function

    '----------------------------------------------------------------------------------------
    'Name : pSisetuUpdateOya
    '
    'Args : rOyaRec - in - ByRef DAO.Recordset - 施設情報（親）のレコードセット
    '
    'Return :
    '
    'Description : 整理番号１の振り直し後、整理番号２の振り直し処理
    '
    'Calls : 無し
    '
    'Calls from : pSisetuUpdate()
    '----------------------------------------------------------------------------------------
    '
    '一～六工事系親すべてに、工事系親更新処理を実装する
    '
    '----------------------------------------------------------------------------------------
    '
    '変 更：  
    '========================================================================================
    Public Function pSisetuUpdateOya(ByRef rOyaRec As DAO.Recordset) As Integer
        Dim rSisetuRec_1 As DAO.Recordset   '整理番号１で対象となる件数のレコードセット
        Dim rSisetuRec_2 As DAO.Recordset   '整理番号２で対象となる件数のレコードセット
        Dim rKomokuRec_1 As DAO.Recordset   'テーブル項目のレコードセット（子）
        Dim rKomokuRec_2 As DAO.Recordset   'テーブル項目のレコードセット（孫）
        Dim strSQL_S1 As String             '対象データレコードのSQL文（子）
        Dim strSQL_S2 As String             '対象データレコードのSQL文（孫）
        Dim strSQL_K As String              'テーブル項目名のSQL文（子）
        Dim strSQL_K2 As String             'テーブル項目名のSQL文（孫）
        Dim i As Integer                    '子テーブルループカウンタ
        Dim j As Integer                    '孫テーブルループカウンタ
        Dim sSisetu2 As String

        ' For every child table of the parent, children are found by the old parent key held in
        ' gtypeSisetuKey.
        For i = 0 To giKoTableSu - 1

            '  子テーブルの読み込み
            strSQL_S1 = "SELECT * "
            strSQL_S1 = strSQL_S1 & "FROM  [" & gsKoTableName(i) & "] "
            strSQL_S1 = strSQL_S1 & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
            If gtypeSisetuKey.FuzuNo <> "" Then
                strSQL_S1 = strSQL_S1 & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
            Else
                strSQL_S1 = strSQL_S1 & "AND ((附図対応番号) IS NULL) "
            End If
            strSQL_S1 = strSQL_S1 & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
            strSQL_S1 = strSQL_S1 & "AND ((工種番号)='" & SqlText(gsKoKousyuName(i)) & "')"
            strSQL_S1 = strSQL_S1 & ")"

            ' Flag '3' items are the child fields inherited from the parent record.
            strSQL_K = "SELECT [ＤＢ項目名] FROM komoku WHERE (([入力対象有無フラグ] = '3') AND ([ＤＢ表名] = '" & SqlText(gsKoTableName(i)) & "')) ORDER BY [表示順]"

            rSisetuRec_1 = gSisetuDB.OpenRecordset(strSQL_S1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            rKomokuRec_1 = gprDB.OpenRecordset(strSQL_K, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If rSisetuRec_1.EOF = False Then

                ' 取得したレコードの先頭行から順次、全てのレコードに対して処理を実行
                rSisetuRec_1.MoveFirst()  ' 子テーブルのレコードの取得
                While rSisetuRec_1.EOF = False

                    '  子テーブルの整理番号２を確定
                    sSisetu2 = ConvStr(rSisetuRec_1.Fields("整理番号２").Value)

                    '   とマッチする孫テーブルの読み込み
                    rSisetuRec_1.Edit()
                    ' The item list is rewound for each child row, because the previous row left
                    ' it at EOF.
                    rKomokuRec_1.MoveFirst()
                    While rKomokuRec_1.EOF = False

                        ' A NULL in the parent leaves the child's value as it was. Field names
                        ' come from the item rows.
                        If IsDBNull(rOyaRec.Fields(rKomokuRec_1.Fields(0)).Value) = False Then
                            rSisetuRec_1.Fields(rKomokuRec_1.Fields(0)).Value = rOyaRec.Fields(rKomokuRec_1.Fields(0)).Value
                        End If

                        rKomokuRec_1.MoveNext()
                    End While
                    rSisetuRec_1.Update()


                    '   更新済みの整理番号2が存在する孫テーブルの読み込み(全ての孫テーブルを走査する）

                    Call pGetMagoHyoTable(gprDB, gsKoTableName(i), gsKoKousyuName(i))

                    ' giMagoTableSu and gsMagoTableName are read right after pGetMagoHyoTable is
                    ' called for child table i.
                    For j = 0 To giMagoTableSu - 1

                        strSQL_S2 = "SELECT * "
                        strSQL_S2 = strSQL_S2 & "FROM  [" & gsMagoTableName(j) & "] "
                        strSQL_S2 = strSQL_S2 & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
                        If gtypeSisetuKey.FuzuNo <> "" Then
                            strSQL_S2 = strSQL_S2 & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
                        Else
                            strSQL_S2 = strSQL_S2 & "AND ((附図対応番号) IS NULL) "
                        End If
                        strSQL_S2 = strSQL_S2 & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
                        ' Grandchildren are matched by the child's 整理番号２, read before the child
                        ' was edited.
                        strSQL_S2 = strSQL_S2 & "AND ((整理番号２)='" & SqlText(sSisetu2) & "') "
                        strSQL_S2 = strSQL_S2 & "AND ((工種番号)='" & SqlText(gsMagoKousyuName(j)) & "')"
                        strSQL_S2 = strSQL_S2 & ")"

                        ' Flag 3 fields come from the parent record and flag 4 fields from the
                        ' child row just saved.
                        strSQL_K2 = "SELECT [ＤＢ項目名],[入力対象有無フラグ] FROM komoku WHERE ((([入力対象有無フラグ] = '3') OR ([入力対象有無フラグ] = '4')) AND ([ＤＢ表名] = '" & SqlText(gsMagoTableName(j)) & "')) ORDER BY [表示順]"

                        rSisetuRec_2 = gSisetuDB.OpenRecordset(strSQL_S2, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        rKomokuRec_2 = gprDB.OpenRecordset(strSQL_K2, DAO.RecordsetTypeEnum.dbOpenDynaset)

                        If rSisetuRec_2.EOF = False Then
                            rSisetuRec_2.MoveFirst()
                            While rSisetuRec_2.EOF = False

                                rSisetuRec_2.Edit()
                                rKomokuRec_2.MoveFirst()
                                While rKomokuRec_2.EOF = False

                                    If ConvStr(rKomokuRec_2.Fields(1).Value) = "3" Then

                                        If IsDBNull(rOyaRec.Fields(rKomokuRec_2.Fields(0)).Value) = False Then
                                            rSisetuRec_2.Fields(rKomokuRec_2.Fields(0)).Value = rOyaRec.Fields(rKomokuRec_2.Fields(0)).Value
                                        End If

                                    Else

                                        ' rSisetuRec_1 still sits on the child row after its
                                        ' Update, so the child's saved values are copied.
                                        If IsDBNull(rSisetuRec_1.Fields(rKomokuRec_2.Fields(0)).Value) = False Then
                                            rSisetuRec_2.Fields(rKomokuRec_2.Fields(0)).Value = rSisetuRec_1.Fields(rKomokuRec_2.Fields(0)).Value
                                        End If

                                    End If

                                    rKomokuRec_2.MoveNext()
                                End While

                                rSisetuRec_2.Update()
                                rSisetuRec_2.MoveNext()
                            End While

                            rSisetuRec_2.Close()
                            rKomokuRec_2.Close()
                        End If
                    Next j

                    rSisetuRec_1.MoveNext()
                End While

                rSisetuRec_1.Close()
                rKomokuRec_1.Close()
            End If
        Next i


    End Function

    '----------------------------------------------------------------------------------------
    'Name : pSisetuUpdateKo
    '
    'Args : rKoRec - in - ByRef DAO.Recordset - 施設情報（子）のレコードセット
    '
    'Return :
    '
    'Description : 整理番号２の振り直し後、整理番号３の振り直し処理
    '
    'Calls : 無し
    '
    'Calls from : pSisetuUpdate()
    '----------------------------------------------------------------------------------------
    '
    '一～六工事系親のすべてに対して、工事系子更新処理を実装する
    '
    '----------------------------------------------------------------------------------------
    '
    '変 更：
    '========================================================================================
    Public Function pSisetuUpdateKo(ByRef rKoRec As DAO.Recordset) As Integer
        Dim rSisetuRec As DAO.Recordset     '整理番号で対象となる件数のレコードセット
        Dim rKomokuRec As DAO.Recordset     'テーブル項目のレコードセット
        Dim strSQL_S As String              '対象データレコードのSQL文
        Dim strSQL_K As String              'テーブル項目名のSQL文
        Dim i As Integer                    'テーブルループカウンタ

        '   全ての更新対象となる孫テーブルに対し、以下の処理を実行する

        For i = 0 To giMagoTableSu - 1


            '   孫テーブルのレコードセットオープン
            strSQL_S = "SELECT * "
            ' Each grandchild table in the current gsMagoTableName list is searched for rows under
            ' the old child key in gtypeSisetuKey.
            strSQL_S = strSQL_S & "FROM  [" & gsMagoTableName(i) & "] "
            strSQL_S = strSQL_S & "WHERE (((工事番号)= '" & SqlText(gtypeSisetuKey.kojiNo) & "') "
            If gtypeSisetuKey.FuzuNo <> "" Then
                strSQL_S = strSQL_S & "AND ((附図対応番号)='" & SqlText(gtypeSisetuKey.FuzuNo) & "') "
            Else
                strSQL_S = strSQL_S & "AND ((附図対応番号) IS NULL) "
            End If
            strSQL_S = strSQL_S & "AND ((整理番号１)='" & SqlText(gtypeSisetuKey.Seri1) & "') "
            strSQL_S = strSQL_S & "AND ((整理番号２)='" & SqlText(gtypeSisetuKey.Seri2) & "') "
            strSQL_S = strSQL_S & "AND ((工種番号)='" & SqlText(gsMagoKousyuName(i)) & "')"
            strSQL_S = strSQL_S & ")"

            ' Flag '4' items are the grandchild fields inherited from the child record.
            strSQL_K = "SELECT [ＤＢ項目名] FROM komoku WHERE (([入力対象有無フラグ] = '4') AND ([ＤＢ表名] = '" & SqlText(gsMagoTableName(i)) & "')) ORDER BY [表示順]"

            rSisetuRec = gSisetuDB.OpenRecordset(strSQL_S, DAO.RecordsetTypeEnum.dbOpenDynaset)
            rKomokuRec = gprDB.OpenRecordset(strSQL_K, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If rSisetuRec.EOF = False Then

                ' 取得したレコードの先頭行から順次、全てのレコードに対して処理を実行
                rSisetuRec.MoveFirst()  ' 孫テーブルのレコードの取得
                While rSisetuRec.EOF = False


                    '   孫テーブルの読み込み
                    rSisetuRec.Edit()
                    ' Rewound for each grandchild row, because the previous row left it at EOF.
                    rKomokuRec.MoveFirst()
                    While rKomokuRec.EOF = False

                        ' NULL child values are not copied, so they never clear a grandchild
                        ' field.
                        If IsDBNull(rKoRec.Fields(rKomokuRec.Fields(0)).Value) = False Then
                            rSisetuRec.Fields(rKomokuRec.Fields(0)).Value = rKoRec.Fields(rKomokuRec.Fields(0)).Value
                        End If

                        rKomokuRec.MoveNext()
                    End While
                    rSisetuRec.Update()
                    rSisetuRec.MoveNext()
                End While
            End If

            ' Both are closed on every pass, with or without matching rows.
            rSisetuRec.Close()
            rKomokuRec.Close()
        Next i

    End Function


    '----------------------------------------------------------------------------------------
    'Name : pChkCodeNaiyou
    '
    'Args : sCodeNaiyou - in - ByRef String - チェック対象のコード内容
    '
    'Return : pChkCodeNaiyou - Integer - TRUE:コード内容が範囲外
    '                                   FALSE:コード内容を保持可能
    '
    'Description : コード内容のＤＢ格納時チェック
    '----------------------------------------------------------------------------------------
    '
    '変 更：'97/06/03 関連する項目の入力値チェックを追加
    '----------------------------------------------------------------------------------------
    Public Function pChkCodeNaiyou(ByRef sKoumoku As String, ByRef sCodeNaiyou As String)

        Dim sSearchTable As String      'ＤＢ表名
        Dim sName As String             '項目名（入力時）
        Dim iMoji1 As Integer           '小数点のバイト数
        Dim iMoji2 As Integer           '全体からの小数点を差し引いたバイト数
        Dim strSQL As String            'ＳＱＬ文
        Dim sSisetuKoumoku As String    '設定対象の項目名
        Dim rRec As DAO.Recordset       '項目DBレコードセット
        Dim gsCode As String

        ' The item is looked up in the table of the current level.
        Select Case giOyaKoFlg
            Case EnuOyaKo.gintOya
                sSearchTable = gsOyaTableName(giOyaPos)
            Case EnuOyaKo.gintKo
                sSearchTable = gsKoTableName(giKoPos)
            Case EnuOyaKo.gintMago
                sSearchTable = gsMagoTableName(giMagoPos)
        End Select

        '-- 諸元ＤＢのオープン
        sName = Mid(sKoumoku, 1, Len(sKoumoku) - 5)
        ' sName drops the last five characters of the code item's input-time name, so the code
        ' item must be named as the text item plus five characters. A name shorter than five
        ' characters makes Mid fail.
        strSQL = "SELECT [入力時項目名], [ＤＢ項目名], [項目実際タイプ], [項目実際桁数（全体）], [項目実際桁数（小数）] FROM komoku WHERE (([入力時項目名] = '" & SqlText(sName) & "') AND ([ＤＢ表名] = '" & SqlText(sSearchTable) & "'))"
        ' Exactly one komoku row is expected; field 2 is read without an EOF check.
        rRec = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

        ' Type 9 is checked against its digit counts; X counts narrowed characters and N counts
        ' bytes of the widened text; C accepts any text.
        Select Case CStr(rRec.Fields(2).Value)   '項目実際タイプごとに分岐
            Case "9"
                ' 98.08.04 Upd S
                sSisetuKoumoku = StrConv(sCodeNaiyou, VbStrConv.Narrow)

                Select Case sSisetuKoumoku
                    Case "", "?", "*", "#"
                    'Do Nothing

                    Case Else
                        If IsNumeric(sSisetuKoumoku) Then

                            iMoji1 = InStr(sSisetuKoumoku, ".")
                            iMoji2 = Len(sSisetuKoumoku)
                            ' With no decimal count, the text needs no point and at most the total
                            ' digits: with total 4, "1234" passes while "12345" and "1.5" fail.
                            If IsDBNull(rRec.Fields(4).Value) Then      '項目実際桁数（小数）がNULLの場合
                                If iMoji2 > CShort(rRec.Fields(3).Value) Then
                                    GoTo Error_Proc
                                End If
                                If iMoji1 <> 0 Then
                                    GoTo Error_Proc
                                End If

                            Else

                                If CShort(rRec.Fields(4).Value) = 0 Then        '項目実際桁数（小数）が０の場合
                                    If iMoji2 > CShort(rRec.Fields(3).Value) Then
                                        GoTo Error_Proc
                                    End If
                                    If iMoji1 <> 0 Then
                                        GoTo Error_Proc
                                    End If

                                Else                                    '項目実際桁数（小数）が０以外の場合
                                    ' With total 5 and decimals 2, "123.4" has its point at 4, so
                                    ' 3 integer digits ≤ 4 and 5 - 4 = 1 decimal ≤ 2 pass; "1.234"
                                    ' fails on 3 decimals.
                                    If iMoji1 <> 0 Then
                                        If (iMoji1 - 1) > (CShort(rRec.Fields(3).Value) - 1) Then
                                            GoTo Error_Proc
                                        Else
                                            iMoji1 = iMoji2 - iMoji1
                                            If iMoji1 > CShort(rRec.Fields(4).Value) Then
                                                GoTo Error_Proc
                                            End If
                                        End If
                                    Else
                                        ' Without a point the length must fit total minus
                                        ' decimals: "123" passes and "1234" fails for total 5 and
                                        ' decimals 2.
                                        If iMoji2 > (CShort(rRec.Fields(3).Value) - CShort(rRec.Fields(4).Value)) Then
                                            GoTo Error_Proc
                                        End If
                                    End If

                                End If
                            End If
                        Else
                            GoTo Error_Proc
                        End If
                End Select
                ' 98.08.04 Upd E

            Case "X"
                sSisetuKoumoku = StrConv(sCodeNaiyou, VbStrConv.Narrow)
                '98.09.29
                If Len(sSisetuKoumoku) > CShort(rRec.Fields(3).Value) Then
                    GoTo Error_Proc
                End If
            Case "C"
            Case "N"
                sSisetuKoumoku = StrConv(sCodeNaiyou, VbStrConv.Wide)
                If (Len(sSisetuKoumoku) * 2) > CShort(rRec.Fields(3).Value) Then  'バイト数が全体桁数を超えた場合
                    GoTo Error_Proc
                End If
        End Select

        rRec.Close()

        ' 0 means the text fits; pChkKoumoku treats 1 as a failed check.
        pChkCodeNaiyou = 0  '処理成功
        Exit Function

Error_Proc:
        rRec.Close()

        pChkCodeNaiyou = 1   '処理失敗
        Exit Function

    End Function

    '----------------------------------------------------------------------------------------
    'Name        : SqlText
    '
    'Description : SQL文字列リテラル用に単一引用符を二重化する
    '----------------------------------------------------------------------------------------
    Private Function SqlText(ByVal sValue As String) As String
        ' Doubles each single quote so a value can sit inside a '...' literal: a'b becomes a''b.
        Return Replace(sValue, "'", "''")
    End Function

End Module
