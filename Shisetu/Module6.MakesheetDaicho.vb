' Fills one page of an Excel ledger workbook with one facility record. It first makes sure the
' right copy of each ledger sheet exists, then reads the cell layout for the table from the
' EXCELDAICHOU mapping joined with komoku, and writes each mapped field of the matching record
' into its cell. For drawing tables it places the stored image file on the sheet instead of text.
' When edit or error checking is requested, it compares each value with the same record in the
' history database, shades changed cells, validates the value through ChkData, and records
' failures in the log files, the check results and the per-table error counters.
Imports Microsoft.Office.Interop
Imports DAO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module6

    ''' <summary>
    ''' intOya picks the parent, child or grandchild name arrays that intTbl indexes, and sets how
    ''' many 整理番号 keys filter the record. intNo is the record's running number, which decides its
    ''' page and detail row; it comes back one lower through ByRef when a drawing file is missing.
    ''' bChkErr turns on validation, and bChkEdit turns on change-only shading. An empty strHuzu
    ''' selects records with no 附図対応番号.
    ''' </summary>
    Private Sub Makesheet_Daicho(ByRef xlSheets As Excel.Sheets, ByVal intTbl As Integer, _
                                ByRef strHuzu As String, ByRef strSeiri() As String, _
                                ByRef intNo As Integer, ByRef intOya As Integer, _
                                ByRef bChkErr As Boolean, ByVal excelver As Integer, _
                                Optional ByRef bChkEdit As Boolean = False)
        Dim xlSheet As Excel.Worksheet = Nothing
        Dim bsheetf As Boolean
        Dim xlFirst As Excel.Worksheet, xlNew As Excel.Worksheet
        Dim rsHanni As DAO.Recordset, rsData As DAO.Recordset, rsData2 As DAO.Recordset
        Dim rsKomoku As DAO.Recordset
        Dim strSQL As String
        Dim strHyoName As String, strKomoku As String, strKosyu As String
        Dim intKeta As Integer, intSyosu As Integer, strType As String
        Dim strCode As String, intTasu As Integer, intSize As Integer
        Dim strCodeRange As String, strDecord As String, strCat As String
        Dim intRow As Integer, intCol As Integer, intLes As Integer, intChk As Integer
        Dim av(5) As String
        Dim strOlddata As String, strRireki As String
        Dim i As Short
        Dim strData As String, strHyoki As String
        Dim strTmp As String
        Dim rngWork As Excel.Range
        Dim xlInterior As Excel.Interior
        Dim shpPic As Excel.Shape
        Dim shpsPic As Excel.Shapes

        Dim xlSheetKih As Excel.Worksheet

        Try

            Dim strTopTable As String
            Select Case intOya
                Case 0
                    ' Only the first four characters of the table and work-type names are used as
                    ' keys in every query below.
                    strTopTable = Mid(gsOyaTableName(intTbl), 1, 4)
                    strKosyu = Mid(gsOyaKousyuName(intTbl), 1, 4)
                Case 1
                    strTopTable = Mid(gsKoTableName(intTbl), 1, 4)
                    strKosyu = Mid(gsKoKousyuName(intTbl), 1, 4)
                Case 2
                    strTopTable = Mid(gsMagoTableName(intTbl), 1, 4)
                    strKosyu = Mid(gsMagoKousyuName(intTbl), 1, 4)
            End Select

            'シートを作成
            strSQL = " SELECT [台帳シート名], MAX([MAX明細行]) FROM [EXCELDAICHOU] "
            ' The mapping is grouped by sheet name, so each ledger sheet appears once. MAX明細行 is
            ' the number of detail rows one page of that sheet holds.
            strSQL = strSQL & " WHERE [表番号] = '" & Replace(strTopTable, "'", "''") & "' "
            strSQL = strSQL & " AND [台帳ファイル名] IS NOT NULL "
            strSQL = strSQL & " GROUP BY [台帳シート名] "
            rsHanni = gprDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)

            Dim intAttr As Integer
            intAttr = intNo
            Dim strAttr As String
            strAttr = ""

            Dim intMax As Integer
            intMax = 1

            If Not (rsHanni.EOF) Then
                ' Only the first group's maximum is read, so the first sheet's value is used for
                ' every sheet. With no rows or a null maximum, intMax stays 1; with no rows, no
                ' sheet is copied either.
                If Not IsDBNull(rsHanni.Fields(1).Value) Then
                    intMax = CInt(rsHanni.Fields(1).Value)
                End If

                ' For the first record, each ledger sheet gets an untouched copy named "<sheet>
                ' (1)", made before the original is filled. Later pages are copied from this blank
                ' copy. The original sheet itself receives record 1's values, since strAttr stays
                ' empty.
                If intAttr = 1 Then
                    Do Until rsHanni.EOF
                        strTmp = ConvStr(rsHanni.Fields(0).Value)
                        bsheetf = False
                        ' The sheets are scanned by name rather than indexed, so a missing sheet
                        ' does not raise. Each enumerated sheet reference is released right away.
                        For Each xlSheet In xlSheets
                            If xlSheet.Name = strTmp & " (1)" Then
                                bsheetf = True
                            End If
                            ReleaseCOMObject(xlSheet)
                        Next

                        If Not bsheetf Then
                            ' At 255 sheets no copy is made: miSheetErrFlg is set for the caller
                            ' and the method returns before writing anything.
                            If xlSheets.Count = 255 Then
                                miSheetErrFlg = 1
                                MsgBox("シートが最大数を超えました。")
                                Exit Sub
                            End If

                            xlFirst = CType(xlSheets(strTmp), Excel.Worksheet)
                            xlFirst.Copy(xlSheets(1))
                            ReleaseCOMObject(xlFirst)

                            ' The copy was placed before the first sheet, so index 1 is the new
                            ' copy when it is renamed.
                            xlFirst = CType(xlSheets(1), Excel.Worksheet)
                            xlFirst.Name = strTmp & " (1)"
                            ReleaseCOMObject(xlFirst)
                        End If

                        rsHanni.MoveNext()
                    Loop
                Else

                    '2020/11/10 追加開始>>>
                    If intAttr > intMax Then
                        ' This is the page suffix for records beyond the first page: page =
                        ' Int((intAttr - 1) / intMax) + 1. With intMax = 3, record 4 gives
                        ' Int(3/3) + 1 = 2, so " (2)", and record 7 gives Int(6/3) + 1 = 3, so "
                        ' (3)".
                        strAttr = " (" & CStr(Int((intAttr - 1) / intMax) + 1) & ")"
                        ' Only the first record that falls on a page starts it (intAttr Mod intMax
                        ' = 1, such as records 4 and 7 when intMax = 3). With intMax = 1, every
                        ' record after the first starts a page, because Mod is then always 0.
                        If intAttr Mod intMax = 1 Or intMax = 1 Then
                            Do Until rsHanni.EOF
                                strTmp = ConvStr(rsHanni.Fields(0).Value)
                                bsheetf = False
                                For Each xlSheet In xlSheets
                                    If xlSheet.Name = strTmp & strAttr Then
                                        bsheetf = True
                                    End If
                                    ReleaseCOMObject(xlSheet)
                                Next

                                If Not bsheetf Then
                                    If xlSheets.Count = 255 Then
                                        miSheetErrFlg = 1
                                        MsgBox("シートが最大数を超えました。")
                                        Exit Sub
                                    End If

                                    ' The blank " (1)" copy is inserted after the previous page,
                                    ' so pages stay in order. From page 3 on it goes after
                                    ' "<sheet> (page-1)"; for page 2 it goes after the original
                                    ' sheet. Record 7 with intMax = 3 copies after " (2)". Later
                                    ' lookups use the sheet name plus strAttr, so they expect the
                                    ' copy to carry the new page's name.
                                    If Int((intAttr - 1) / intMax) > 1 Then
                                        xlFirst = CType(xlSheets(strTmp & " (1)"), Excel.Worksheet)
                                        xlNew = CType(xlSheets(strTmp & " (" & CStr(Int((intAttr - 1) / intMax)) & ")"), Excel.Worksheet)
                                        xlFirst.Copy(System.Reflection.Missing.Value, xlNew)
                                        ReleaseCOMObject(xlFirst)
                                        ReleaseCOMObject(xlNew)
                                    Else
                                        xlFirst = CType(xlSheets(strTmp & " (1)"), Excel.Worksheet)
                                        xlNew = CType(xlSheets(strTmp), Excel.Worksheet)
                                        xlFirst.Copy(System.Reflection.Missing.Value, xlNew)
                                        ReleaseCOMObject(xlFirst)
                                        ReleaseCOMObject(xlNew)
                                    End If
                                End If

                                rsHanni.MoveNext()
                            Loop
                            ' The first record of a page uses detail row 1 of the mapping.
                            intAttr = 1
                        Else
                            ' Other records map to their row within the page. With intMax = 3,
                            ' record 5 gives 5 Mod 3 = 2, and record 6 gives 0, which is turned
                            ' into row 3.
                            intAttr = intAttr Mod intMax
                            If intAttr = 0 Then
                                intAttr = intMax
                            End If
                        End If
                    End If

                End If
            End If

            ' From here on, intAttr is the detail row within the page and strAttr is the page
            ' suffix. Records 2 to intMax leave both unchanged, so they fill rows on the original
            ' sheet.
            rsHanni.Close() : rsHanni = Nothing

            '台帳からフィールドを取得
            'GLFas_add KIK.32 2013/05/09 開始-----------------------------------------------------------------------------
            strSQL = " SELECT [EXCELDAICHOU].[ＤＢ表名], [EXCELDAICHOU].[ＤＢ項目名], [EXCELDAICHOU].[台帳シート名] "
            strSQL = strSQL & " , [EXCELDAICHOU].[台帳セル番地], [EXCELDAICHOU].[デコードセル] "
            strSQL = strSQL & " , [EXCELDAICHOU].[MAX分割行], [EXCELDAICHOU].[分割文字数] "
            strSQL = strSQL & " , [komoku].[コード変換表ＮＯ], [komoku].[項目実際タイプ] "
            strSQL = strSQL & " , [komoku].[項目実際桁数（全体）], [komoku].[項目実際桁数（小数）] , [komoku].[標記形式] "
            strSQL = strSQL & " FROM [EXCELDAICHOU] LEFT JOIN [komoku] "
            strSQL = strSQL & " ON [EXCELDAICHOU].[表番号] = [komoku].[表番号] "
            strSQL = strSQL & " AND [EXCELDAICHOU].[ＤＢ項目名] = [komoku].[ＤＢ項目名] "
            strSQL = strSQL & " WHERE [EXCELDAICHOU].[表番号] = '" & Replace(strTopTable, "'", "''") & "' "
            strSQL = strSQL & " AND [EXCELDAICHOU].[台帳ファイル名] IS NOT NULL "
            ' Rows with no 明細行 are page-level cells, written for every record. Rows with a 明細行 are
            ' written only when it matches this record's row on the page.
            strSQL = strSQL & " AND ([EXCELDAICHOU].[明細行] = " & intAttr & " OR [EXCELDAICHOU].[明細行] IS NULL) "
            ' This condition is on komoku, so mapping rows with no komoku match are dropped, as
            ' well as items flagged 0 or 2. 表示順 fixes the order in which fields are written.
            strSQL = strSQL & " AND [komoku].[入力対象有無フラグ] NOT IN ('0', '2') "
            strSQL = strSQL & " ORDER BY [EXCELDAICHOU].[表示順] "
            'GLFas_add KIK.32 2013/05/09 終了-----------------------------------------------------------------------------

            rsData = gprDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)

            ' With no mapped fields there is nothing to write, and no sheet is touched beyond the
            ' copies made above.
            If rsData.EOF Then
                Exit Sub
            Else
                strHyoName = ConvStr(rsData.Fields("ＤＢ表名").Value)
            End If

            Dim strKokumen As String

            ' The record is located by construction number, work type, drawing correspondence
            ' number, and as many 整理番号 keys as intOya needs: one for 0, two for 1, three for 2.
            strSQL = " SELECT *  FROM [" & strHyoName & " ] "
            strSQL = strSQL & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
            strSQL = strSQL & " AND [工種番号] = '" & Replace(strKosyu, "'", "''") & "' "
            If RTrim(strHuzu) <> "" Then
                'GLFas KIK.30 開始---------------------------------------------------------------------------------------------
                strSQL = strSQL & " AND [附図対応番号] = '" & Replace(strHuzu, "'", "''") & "' "
                'GLFas KIK.30 終了---------------------------------------------------------------------------------------------
            Else
                'GLFas KIK.30 開始---------------------------------------------------------------------------------------------
                strSQL = strSQL & " AND [附図対応番号] IS NULL "
                'GLFas KIK.30 終了---------------------------------------------------------------------------------------------
            End If
            'GLFas KIK.30 開始---------------------------------------------------------------------------------------------
            strSQL = strSQL & " AND [整理番号１] = '" & Replace(strSeiri(1), "'", "''") & "' "
            'GLFas KIK.30 終了---------------------------------------------------------------------------------------------
            If intOya = 1 Or intOya = 2 Then
                'GLFas KIK.30 開始---------------------------------------------------------------------------------------------
                strSQL = strSQL & " AND [整理番号２] = '" & Replace(strSeiri(2), "'", "''") & "' "
                'GLFas KIK.30 終了---------------------------------------------------------------------------------------------
            End If
            If intOya = 2 Then
                'GLFas KIK.30 開始---------------------------------------------------------------------------------------------
                strSQL = strSQL & " AND [整理番号３] = '" & Replace(strSeiri(3), "'", "''") & "' "
                'GLFas KIK.30 終了---------------------------------------------------------------------------------------------
            End If

            ' Only the first matching record is used; if none exists, the method returns without
            ' writing.
            rsData2 = gSisetuDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)
            ' The same query text is then run on the history database. rsHanni is reused to hold
            ' the earlier state of this record for the change checks below.
            If rsData2.EOF Then Exit Sub

            '履歴からデータを取得（赤太字にするため）
            rsHanni = gHistoryDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)

            'データがない項目は処理しない---------------2001/08/03

            If Not InStr(strHyoName, "図面類") = 0 And Not rsData.EOF Then
                'GLFas KIK.35 開始---------------------------------------------------------------------------------------------
                If ConvStr(rsData2.Fields("図面種別Ｃ").Value) = "435" Then
                    ' Drawing images are looked up in a per-record folder under the application
                    ' path. 図面種別Ｃ "435" selects the folder ending in 2; any other value selects
                    ' the one ending in 1.
                    strKokumen = "\TEMP\" & gsKojiArray(1) & "\" & strKosyu & "\" & strHuzu & strSeiri(1) & "2\"
                Else
                    strKokumen = "\TEMP\" & gsKojiArray(1) & "\" & strKosyu & "\" & strHuzu & strSeiri(1) & "1\"
                End If
                'GLFas KIK.35 終了---------------------------------------------------------------------------------------------

                strKokumen = ConvStr(Replace(strKokumen, "?", "_", 1, -1, CompareMethod.Text))

                ' If the image file named in the record is missing, the page sheet made for this
                ' record is deleted and intNo comes back one lower. The deletion happens only when
                ' there is a suffix, so the original sheet is kept.
                If Dir(gsAppFPath & strKokumen & ConvStr(rsData2.Fields("ファイル名").Value)) = "" Then
                    If strAttr <> "" Then
                        xlFirst = CType(xlSheets(ConvStr(rsData.Fields("台帳シート名").Value) & strAttr), Excel.Worksheet)
                        xlFirst.Delete()
                        ReleaseCOMObject(xlFirst)
                    End If
                    intNo = intNo - 1
                    Exit Sub
                End If
            End If

            ' Each pass handles one mapping row: it writes one field of rsData2 to its sheet and,
            ' depending on the flags, marks or validates it.
            Do Until rsData.EOF

                strKomoku = ConvStr(rsData.Fields("ＤＢ項目名").Value)
                ' The target sheet is the mapping's sheet plus the page suffix, so later pages'
                ' values land on the copied sheets.
                strTmp = ConvStr(rsData.Fields("台帳シート名").Value) & strAttr
                strCodeRange = ConvStr(rsData.Fields("台帳セル番地").Value)
                strType = ConvStr(rsData.Fields("項目実際タイプ").Value)
                ' intKeta has no null default, unlike the decimal digits and the code table
                ' number, which fall back to 0 and an empty string.
                intKeta = CInt(rsData.Fields("項目実際桁数（全体）").Value)
                intSyosu = CInt(IIf(IsDBNull(rsData.Fields("項目実際桁数（小数）").Value), 0, rsData.Fields("項目実際桁数（小数）").Value))
                strCode = ConvStr(IIf(IsDBNull(rsData.Fields("コード変換表ＮＯ").Value), "", ConvStr(rsData.Fields("コード変換表ＮＯ").Value)))
                strCat = "" '""に変更
                strDecord = ConvStr(IIf(IsDBNull(rsData.Fields("デコードセル").Value), "", ConvStr(rsData.Fields("デコードセル").Value)))
                ' Null split settings mean one character per row and one row, which sends the
                ' value down the single-cell path.
                intTasu = CInt(IIf(IsDBNull(rsData.Fields("分割文字数").Value), 1, rsData.Fields("分割文字数").Value))
                intSize = CInt(IIf(IsDBNull(rsData.Fields("MAX分割行").Value), 1, rsData.Fields("MAX分割行").Value))

                ' Null database values become an empty string, so the comparison with the history
                ' value treats null and empty as equal.
                If IsDBNull(rsData2.Fields(strKomoku).Value) Then
                    strData = ""
                Else
                    strData = ConvStr(rsData2.Fields(strKomoku).Value)
                End If

                xlFirst = CType(xlSheets(strTmp), Excel.Worksheet)

                ' For the file-name item of a drawing table, the image is inserted instead of the
                ' text. The clipboard is cleared first.
                If Not InStr(strHyoName, "図面類") = 0 And strKomoku = "ファイル名" Then
                    '図面入れる
                    My.Computer.Clipboard.Clear()

                    xlFirst.Select()
                    rngWork = xlFirst.Range("B6")
                    rngWork.Select()
                    '2020/11/11 修正>>>
                    excelver = 15
                    If excelver < 14 Then
                    Else
                        ' The picture is anchored at the top-left corner of B6 and sized 1020 by
                        ' 695 points. It is embedded and saved with the workbook rather than
                        ' linked to the file.
                        Dim xpos As Single = Single.Parse(ConvStr(rngWork.Left))
                        Dim ypos As Single = Single.Parse(ConvStr(rngWork.Top))
                        shpsPic = xlFirst.Shapes
                        shpPic = shpsPic.AddPicture(gsAppFPath & strKokumen & "\" & strData, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, xpos, ypos, 1020, 695)
                        ReleaseCOMObject(shpPic)
                        ReleaseCOMObject(shpsPic)
                    End If
                    '2020/11/11 修正<<<
                    ReleaseCOMObject(rngWork)

                    ReleaseCOMObject(xlFirst)
                Else
                    'for 複数行データ⑤
                    If intSize > 1 Then
                        ' Long values are spread down the column from the mapped cell, intTasu
                        ' characters per row, for at most intSize rows. A 7-character value with
                        ' intTasu = 3 and intSize = 4 writes 3, 3 and 1 characters to three rows,
                        ' then stops when 3 * 3 = 9 reaches the length. An empty value writes
                        ' nothing.
                        For intLes = 0 To (intSize - 1)
                            If intTasu * intLes >= Len(strData) Then
                                Exit For
                            End If

                            ' Each row is addressed from the mapped cell's row and column through
                            ' ConvertToLetter, so strCodeRange is expected to name a single cell.
                            rngWork = xlFirst.Range(strCodeRange)
                            intRow = rngWork.Row + intLes
                            intCol = rngWork.Column
                            ReleaseCOMObject(rngWork)
                            rngWork = xlFirst.Range(ConvertToLetter(intCol) & CStr(intRow))
                            rngWork.Value = Mid(strData, (intTasu * intLes) + 1, intTasu)
                            ReleaseCOMObject(rngWork)
                        Next intLes
                    Else
                        ' Single-cell values pass through S_CHG_DATE with the item's 標記形式, and the
                        ' resulting strHyoki is written. strData stays unconverted for the code
                        ' lookup, the change check and ChkData.
                        strHyoki = strData
                        ' 標記変換          2014/05/12
                        Call S_CHG_DATE(1, ConvStr(rsData.Fields("標記形式").Value), strHyoki)
                        rngWork = xlFirst.Range(strCodeRange)
                        rngWork.Value = strHyoki
                        ReleaseCOMObject(rngWork)
                    End If

                    ' For coded items, the code's text is looked up in the CODE table and written
                    ' to the decode cell. An unknown code or a null text leaves strCat empty,
                    ' which is also what ChkData receives.
                    If strCode <> "" Then
                        strSQL = " SELECT [コード内容] "
                        strSQL = strSQL & " FROM [CODE] "
                        strSQL = strSQL & " WHERE [コード変換表ＮＯ] = '" & Replace(strCode, "'", "''") & "' "
                        strSQL = strSQL & " AND [コード] = '" & Replace(strData, "'", "''") & "' "
                        rsKomoku = gprDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)

                        If Not rsKomoku.EOF Then
                            If IsDBNull(rsKomoku.Fields("コード内容").Value) Then
                                strCat = ""
                            Else
                                strCat = ConvStr(rsKomoku.Fields("コード内容").Value)
                            End If
                        Else
                            strCat = ""
                        End If

                        ' The decode text is not written for items whose name contains both 市区町村
                        ' and Ｃ when the decode cell address has exactly two characters.
                        If Not (Not InStr(strKomoku, "市区町村") = 0 And Not InStr(strKomoku, "Ｃ") = 0 And Len(strDecord) = 2) Then
                            rngWork = xlFirst.Range(strDecord)
                            rngWork.Value = strCat
                            ReleaseCOMObject(rngWork)
                        End If

                        rsKomoku.Close() : rsKomoku = Nothing

                    End If

                End If

                ' In edit-only mode, cells whose value differs from the history record are shaded
                ' gray, along with the decode cell of coded items. This branch is skipped when
                ' bChkErr is set, because the error branch does the same shading itself.
                If Not bChkErr And bChkEdit Then '修正チェック

                    ' rsHanni is never advanced, so every item is compared with the first history
                    ' record. With no history record, nothing is shaded.
                    If Not rsHanni.EOF Then
                        If IsDBNull(rsHanni.Fields(strKomoku).Value) Then
                            strRireki = ""
                        Else
                            strRireki = ConvStr(rsHanni.Fields(strKomoku).Value)
                        End If

                        If strData <> strRireki Then
                            rngWork = xlFirst.Range(strCodeRange)
                            rngWork.Interior.Color = RGB(214, 214, 214)
                            ReleaseCOMObject(rngWork)

                            If strCode <> "" Then
                                rngWork = xlFirst.Range(strDecord)
                                rngWork.Interior.Color = RGB(214, 214, 214)
                                ReleaseCOMObject(rngWork)
                            End If
                        End If
                    End If

                End If

                ' Error-check mode shades changed cells the same way, then builds a record key for
                ' the log and validates the value.
                If bChkErr Then

                    If Not rsHanni.EOF Then

                        If IsDBNull(rsHanni.Fields(strKomoku).Value) Then
                            strRireki = ""
                        Else
                            strRireki = ConvStr(rsHanni.Fields(strKomoku).Value)
                        End If

                        If strData <> strRireki Then
                            rngWork = xlFirst.Range(strCodeRange)
                            xlInterior = rngWork.Interior
                            xlInterior.Color = RGB(214, 214, 214)
                            ReleaseCOMObject(xlInterior)
                            ReleaseCOMObject(rngWork)

                            If strCode <> "" Then
                                rngWork = xlFirst.Range(strDecord)
                                xlInterior = rngWork.Interior
                                xlInterior.Color = RGB(214, 214, 214)
                                ReleaseCOMObject(xlInterior)
                                ReleaseCOMObject(rngWork)
                            End If
                        End If

                    End If

                    av(1) = "路線"
                    av(2) = "現旧区分Ｃ"
                    av(3) = "整理番号１"
                    av(4) = "整理番号２"
                    av(5) = "整理番号３"

                    ' The key starts from a fixed prefix and appends each non-null field from 路線
                    ' to 整理番号３ in that order. An extra "?" goes before 整理番号１; no other separators
                    ' are added.
                    strOlddata = "???"

                    For i = 1 To 5
                        If Not IsDBNull(rsData2.Fields(av(i)).Value) Then
                            If av(i) = "整理番号１" Then
                                strOlddata = strOlddata & "?"
                            End If
                            strOlddata = strOlddata & ConvStr(rsData2.Fields(av(i)).Value)
                        End If
                    Next i

                    Dim strWork As String

                    '2020/11/24 修正>>>
                    If Not IsDBNull(rsData2.Fields("工事区分Ｃ").Value) Then
                        strWork = ConvStr(rsData2.Fields("工事区分Ｃ").Value)

                        ' The 工事区分Ｃ code adds one letter to the key: 1 gives S, 2 gives C, 3 gives
                        ' D, and anything else adds nothing.
                        If strWork = "1" Then
                            strOlddata = strOlddata & "S"
                        ElseIf strWork = "2" Then
                            strOlddata = strOlddata & "C"
                        ElseIf strWork = "3" Then
                            strOlddata = strOlddata & "D"
                        End If

                        intChk = 0
                        ' Records with 工事区分Ｃ "3" are not validated: intChk stays 0, and no error
                        ' is logged for them.
                        If ConvStr(rsData2.Fields("工事区分Ｃ").Value) = "3" Then
                        Else
                            intChk = ChkData(True, strData, strType, intKeta, intSyosu, strCode, strCat)
                        End If
                    Else
                        intChk = ChkData(True, strData, strType, intKeta, intSyosu, strCode, strCat)
                    End If
                    '2020/11/24 修正<<<

                    xlSheetKih = CType(xlSheets(strTmp), Excel.Worksheet)

                    ' ChkData's result is read digit by digit: each of the digits 1 to 4 in its
                    ' decimal form triggers one error kind. A result of 13 would log both the
                    ' unentered error and the digit-count error.
                    If intChk <> 0 Then
                        ' The date header is written to both logs only while gintErrCsvFlg is 0.
                        ' The flag then stays 1, so later calls skip the header, and the write and
                        ' output flags are raised as well.
                        If gintErrCsvFlg = 0 Then
                            OutErrLog("Error.csv", VB6.Format(CStr(Today), "yyyy/mm/dd"))
                            OutErrLog("Err_log.txt", VB6.Format(CStr(Today), "yyyy/mm/dd"))
                            gintErrWriteFlg = 1
                            gintErrCsvFlg = 1
                            gblnOutErrFlg = True
                        End If

                        ' Each error kind writes a CSV row keyed by table and record key, a text
                        ' message naming the workbook and sheet, and a check-result entry. It then
                        ' colors the cell and increments the matching counter of the current table
                        ' in gtypeDataChk.
                        If InStr(CStr(intChk), "1") Then
                            OutErrLog("Error.csv", strHyoName & "," & "'" & strOlddata & "'" & ",未入力エラー," & strKomoku)
                            OutErrLog("Err_log.txt", strHyoName & "の" & strKomoku & "項目が未入力です。 道路台帳（" & gstrFile & " " & xlSheetKih.Name & "）を参照してください。")

                            AddCheckResult(gstrFile, xlSheetKih.Name, strHyoName & "の" & strKomoku & "項目が未入力です。")

                            rngWork = xlSheetKih.Range(strCodeRange)
                            xlInterior = rngWork.Interior
                            xlInterior.Color = RGB(255, 255, 0) '未入力エラー
                            ReleaseCOMObject(xlInterior)
                            ReleaseCOMObject(rngWork)

                            gtypeDataChk(gintHyoIdx).NullFlg = gtypeDataChk(gintHyoIdx).NullFlg + 1
                        End If

                        ' Off-code errors color the decode cell rather than the value cell.
                        If InStr(CStr(intChk), "2") Then
                            OutErrLog("Error.csv", strHyoName & "," & "'" & strOlddata & "'" & ",オフコードエラー," & strKomoku)
                            OutErrLog("Err_log.txt", strHyoName & "の" & strKomoku & "項目がオフコードエラーです。 道路台帳（" & gstrFile & " " & xlSheetKih.Name & "）を参照してください。")

                            AddCheckResult(gstrFile, xlSheetKih.Name, strHyoName & "の" & strKomoku & "項目がオフコードエラーです。")

                            rngWork = xlSheetKih.Range(strDecord)
                            xlInterior = rngWork.Interior
                            xlInterior.Color = RGB(151, 255, 151) 'オフコードエラー
                            ReleaseCOMObject(xlInterior)
                            ReleaseCOMObject(rngWork)

                            gtypeDataChk(gintHyoIdx).CodeFlg = gtypeDataChk(gintHyoIdx).CodeFlg + 1
                        End If

                        If InStr(CStr(intChk), "3") Then
                            OutErrLog("Error.csv", strHyoName & "," & "'" & strOlddata & "'" & ",桁数エラー," & strKomoku)
                            OutErrLog("Err_log.txt", strHyoName & "の" & strKomoku & "項目の桁数がオーバーしています。 道路台帳（" & gstrFile & " " & xlSheetKih.Name & "）を参照してください。")

                            AddCheckResult(gstrFile, xlSheetKih.Name, strHyoName & "の" & strKomoku & "項目の桁数がオーバーしています。")

                            rngWork = xlSheetKih.Range(strCodeRange)
                            xlInterior = rngWork.Interior
                            xlInterior.Color = RGB(255, 128, 128) '桁数エラー
                            ReleaseCOMObject(xlInterior)
                            ReleaseCOMObject(rngWork)

                            gtypeDataChk(gintHyoIdx).SizeFlg = gtypeDataChk(gintHyoIdx).SizeFlg + 1

                        End If

                        If InStr(CStr(intChk), "4") Then
                            OutErrLog("Error.csv", strHyoName & "," & "'" & strOlddata & "'" & ",タイプエラー," & strKomoku)
                            OutErrLog("Err_log.txt", strHyoName & "の" & strKomoku & "項目の入力が標記形式と違います。 道路台帳（" & gstrFile & " " & xlSheetKih.Name & "）を参照してください。")

                            AddCheckResult(gstrFile, xlSheetKih.Name, strHyoName & "の" & strKomoku & "項目の入力が標記形式と違います。")

                            rngWork = xlSheetKih.Range(strCodeRange)
                            xlInterior = rngWork.Interior
                            xlInterior.Color = RGB(128, 255, 255) 'タイプエラー
                            ReleaseCOMObject(xlInterior)
                            ReleaseCOMObject(rngWork)

                            gtypeDataChk(gintHyoIdx).TypeFlg = gtypeDataChk(gintHyoIdx).TypeFlg + 1
                        End If

                    End If

                    ReleaseCOMObject(xlSheetKih)
                End If


                ' The sheet reference is released at the end of each pass, after every branch
                ' above has used it.
                ReleaseCOMObject(xlFirst)

                rsData.MoveNext()
            Loop

            ' This is the normal-path close. The Finally block repeats these checks for early Exit
            ' Sub returns and for exceptions.
            If Not rsHanni Is Nothing Then
                rsHanni.Close() : rsHanni = Nothing
            End If
            If Not rsData Is Nothing Then
                rsData.Close() : rsData = Nothing
            End If
            If Not rsData2 Is Nothing Then
                rsData2.Close() : rsData2 = Nothing
            End If
            If Not rsKomoku Is Nothing Then
                rsKomoku.Close() : rsKomoku = Nothing
            End If

        Catch ex As Exception
            Throw
        Finally
            ' Runs after the normal close and after any exception, which goes on to the caller's
            ' handler. Checking for Nothing and resetting to Nothing keeps a recordset from being
            ' closed twice.
            If Not rsHanni Is Nothing Then
                rsHanni.Close() : rsHanni = Nothing
            End If
            If Not rsData Is Nothing Then
                rsData.Close() : rsData = Nothing
            End If
            If Not rsData2 Is Nothing Then
                rsData2.Close() : rsData2 = Nothing
            End If
            If Not rsKomoku Is Nothing Then
                rsKomoku.Close() : rsKomoku = Nothing
            End If

            ' COM references still held when the method leaves mid-loop, through an Exit Sub or an
            ' exception, are released here.
            ReleaseCOMObject(shpPic)
            ReleaseCOMObject(shpsPic)
            ReleaseCOMObject(xlInterior)
            ReleaseCOMObject(rngWork)

            '2020/11/11 追加開始>>>
            ReleaseCOMObject(xlNew)
            ReleaseCOMObject(xlSheetKih)
            ReleaseCOMObject(xlFirst)
            '2020/11/11 追加終了<<<

            ReleaseCOMObject(xlSheet)
        End Try

    End Sub

End Module
