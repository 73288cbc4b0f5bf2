Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module6

    ''' <summary>
    ''' 道路台帳の読込（Makesheet_Daicho の逆）。intOya 0 親, 1 子, 2 孫の表 intTbl の項目を台帳シートから読み、
    ''' gtypeDaichoKey(intCnt) の施設として施設DBと既存データ履歴DBに書く（行があれば更新、無ければ追加）。
    ''' 桁数エラーの項目は書かず、Err_log.txt に出してセルを着色し gblnOutErrFlg を立てる。
    ''' 親では miEntryFlg に 1（施設DBへ追加）、2（履歴DBへ追加）を立てる。例外の時だけ False。
    ''' </summary>
    Public Function UpdateDaicho(ByVal xlSh As Excel.Sheets, ByVal intTbl As Integer, _
                                 ByVal intCnt As Integer, ByVal intOya As Integer) As Boolean
        ' The three COM references start as Nothing and are reused for each item and released
        ' after each use, so the Finally block only has to release whichever one is still held
        ' when an exception cuts a step short.
        Dim xlWork As Excel.Worksheet = Nothing
        Dim rngWork As Excel.Range = Nothing
        Dim xlInterior As Excel.Interior = Nothing
        Dim qd As DAO.QueryDef
        Dim rsData As DAO.Recordset = Nothing
        Dim rsRec As DAO.Recordset = Nothing
        Dim rsOya As DAO.Recordset = Nothing
        Dim rsKo As DAO.Recordset = Nothing
        Dim rsSrc As DAO.Recordset, rsCode As DAO.Recordset
        Dim db As DAO.Database
        Dim strSQL As String
        Dim strTable As String = "", strKosyu As String = ""
        Dim strKomoku As String, strFlg As String, strType As String, strCode As String
        Dim strCodeRange As String, strSheet As String, strAttr As String, strMeisai As String
        Dim strData As String, strCat As String, strSeiri2 As String, strSeiri3 As String
        Dim intKeta As Integer, intSyosu As Integer, intSize As Integer
        Dim intMax As Integer, intNo As Integer, intPage As Integer, intRow As Integer
        Dim intLes As Integer, intCol As Integer, intTop As Integer, iDb As Integer
        Dim blnSheet As Boolean, blnHead As Boolean, blnDetail As Boolean, blnDetailRow As Boolean
        Dim blnNew As Boolean
        Dim lstSheet As New List(Of String)
        ' Rebuilt on every pass of the record loop and written to both databases. The flag slot
        ' decides whether an item is written: only "1" is written, and an item that fails the
        ' digit check has it cleared to "".
        Dim lstItem As New List(Of String())     '項目名, 値, 入力対象有無フラグ, コード内容, コード変換表ＮＯ
        ' Filled once before the record loop, because the fields to copy depend only on the table
        ' and not on the page or row.
        Dim lstCopy As New List(Of String())     '項目名, 入力対象有無フラグ（3 親から, 4 子から）

        Try
            ' intOya picks which of the parent, child and grandchild name arrays supply the table
            ' and 工種 for intTbl. Only the parent call resets miEntryFlg, so a child or grandchild
            ' call leaves the parent's value for ReadDaicho.
            Select Case intOya
                Case 0
                    strTable = gsOyaTableName(intTbl)
                    strKosyu = gsOyaKousyuName(intTbl)
                    miEntryFlg = 0
                Case 1
                    strTable = gsKoTableName(intTbl)
                    strKosyu = gsKoKousyuName(intTbl)
                Case 2
                    strTable = gsMagoTableName(intTbl)
                    strKosyu = gsMagoKousyuName(intTbl)
            End Select

            ' Collecting the names first lets the item loop test lstSheet.Contains for a page
            ' sheet such as "name (2)" without touching Excel, and each worksheet is released as
            ' soon as its name is read.
            For Each xlWork In xlSh
                lstSheet.Add(xlWork.Name)
                ReleaseCOMObject(xlWork)
            Next

            '1ページの明細行数（Makesheet_Daicho と同じく最初のシートの値）
            intMax = 1
            ' The query groups by sheet and only the first returned row is read. Its maximum 明細行
            ' becomes the rows per page, and intMax stays 1 when there are no rows or the value is
            ' Null. The first four characters of the table name are used as the 表番号.
            qd = gprDB.CreateQueryDef("", "PARAMETERS [pHyoNo] Text; " & _
                    "SELECT [台帳シート名], MAX([MAX明細行]) FROM [EXCELDAICHOU] " & _
                    "WHERE [表番号] = [pHyoNo] AND [台帳ファイル名] IS NOT NULL GROUP BY [台帳シート名]")
            qd.Parameters("pHyoNo").Value = Mid(strTable, 1, 4)
            rsData = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Not rsData.EOF Then
                If Not IsDBNull(rsData.Fields(1).Value) Then
                    intMax = CInt(rsData.Fields(1).Value)
                End If
            End If
            rsData.Close() : rsData = Nothing

            '子・孫で親（4 は子）から写す項目
            If intOya > 0 Then
                ' Flag "3" fields are copied from the parent row and flag "4" fields from the
                ' child row. They are kept in 表示順 order, so when two entries name the same field,
                ' the later one's write wins.
                qd = gprDB.CreateQueryDef("", "PARAMETERS [pTable] Text; " & _
                        "SELECT [ＤＢ項目名], [入力対象有無フラグ] FROM [komoku] " & _
                        "WHERE [ＤＢ表名] = [pTable] AND [入力対象有無フラグ] IN ('3', '4') ORDER BY [表示順]")
                qd.Parameters("pTable").Value = strTable
                rsData = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
                Do Until rsData.EOF
                    lstCopy.Add(New String() {ConvStr(rsData.Fields(0).Value), ConvStr(rsData.Fields(1).Value)})
                    rsData.MoveNext()
                Loop
                rsData.Close() : rsData = Nothing
            End If

            '台帳の項目（Makesheet_Daicho と同じ結合と条件）
            strSQL = "PARAMETERS [pHyoNo] Text; "
            strSQL = strSQL & " SELECT [EXCELDAICHOU].[ＤＢ項目名], [EXCELDAICHOU].[台帳シート名], [EXCELDAICHOU].[台帳セル番地] "
            strSQL = strSQL & " , [EXCELDAICHOU].[明細行], [EXCELDAICHOU].[MAX分割行] "
            strSQL = strSQL & " , [komoku].[コード変換表ＮＯ], [komoku].[項目実際タイプ] "
            strSQL = strSQL & " , [komoku].[項目実際桁数（全体）], [komoku].[項目実際桁数（小数）], [komoku].[標記形式] "
            strSQL = strSQL & " , [komoku].[入力対象有無フラグ] "
            strSQL = strSQL & " FROM [EXCELDAICHOU] LEFT JOIN [komoku] "
            strSQL = strSQL & " ON [EXCELDAICHOU].[表番号] = [komoku].[表番号] "
            strSQL = strSQL & " AND [EXCELDAICHOU].[ＤＢ項目名] = [komoku].[ＤＢ項目名] "
            strSQL = strSQL & " WHERE [EXCELDAICHOU].[表番号] = [pHyoNo] "
            strSQL = strSQL & " AND [EXCELDAICHOU].[台帳ファイル名] IS NOT NULL "
            strSQL = strSQL & " AND [komoku].[入力対象有無フラグ] NOT IN ('0', '2') "
            strSQL = strSQL & " ORDER BY [EXCELDAICHOU].[表示順] "
            qd = gprDB.CreateQueryDef("", strSQL)
            qd.Parameters("pHyoNo").Value = Mid(strTable, 1, 4)
            rsData = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)

            If Not rsData.EOF Then
                intNo = 0
                Do
                    'intNo 件目のページと明細行（親は1件だけ）
                    intNo = intNo + 1
                    ' VB's "/" divides as floating point and Int floors the result. With intMax 10
                    ' and intNo 12: intPage = Int(11/10)+1 = 2 and intRow = 12-10 = 2, so strAttr
                    ' is " (2)" and the second page's sheet is named with that suffix.
                    intPage = Int((intNo - 1) / intMax) + 1
                    intRow = intNo - (intPage - 1) * intMax
                    strAttr = ""
                    If intPage > 1 Then
                        strAttr = " (" & CStr(intPage) & ")"
                    End If

                    lstItem.Clear()
                    blnSheet = False : blnHead = False : blnDetail = False : blnDetailRow = False
                    ' Every pass rescans all item definitions from the top. The dynaset supports
                    ' MoveFirst, so one recordset serves every page and row.
                    rsData.MoveFirst()
                    Do Until rsData.EOF
                        strMeisai = ConvStr(rsData.Fields("明細行").Value)
                        strSheet = ConvStr(rsData.Fields("台帳シート名").Value) & strAttr
                        strKomoku = ConvStr(rsData.Fields("ＤＢ項目名").Value)

                        ' A header item (empty 明細行) is read on every pass, and a detail item only
                        ' when its row number equals intRow. An item whose page sheet does not
                        ' exist is skipped entirely, so blnSheet stays False only when no item
                        ' found its sheet.
                        If (strMeisai = "" OrElse CInt(strMeisai) = intRow) AndAlso lstSheet.Contains(strSheet) Then
                            blnSheet = True
                            If strMeisai <> "" Then
                                blnDetailRow = True
                            End If
                            '図面類のファイル名は画像で置かれているので読まない
                            If Not (InStr(strTable, "図面類") <> 0 And strKomoku = "ファイル名") Then
                                strFlg = ConvStr(rsData.Fields("入力対象有無フラグ").Value)
                                strCodeRange = ConvStr(rsData.Fields("台帳セル番地").Value)
                                strType = ConvStr(rsData.Fields("項目実際タイプ").Value)
                                intKeta = CInt(rsData.Fields("項目実際桁数（全体）").Value)
                                ' A Null decimal count defaults to 0, and a Null MAX分割行 defaults
                                ' to 1, which means a single cell.
                                intSyosu = CInt(IIf(IsDBNull(rsData.Fields("項目実際桁数（小数）").Value), 0, rsData.Fields("項目実際桁数（小数）").Value))
                                strCode = ConvStr(rsData.Fields("コード変換表ＮＯ").Value)
                                intSize = CInt(IIf(IsDBNull(rsData.Fields("MAX分割行").Value), 1, rsData.Fields("MAX分割行").Value))
                                strCat = ""

                                ' Indexing xlSh by name cannot miss here, because the sheet name
                                ' was checked against lstSheet above.
                                xlWork = CType(xlSh(strSheet), Excel.Worksheet)
                                rngWork = xlWork.Range(strCodeRange)
                                ' The anchor's row and column are kept before the anchor range is
                                ' released. With the anchor at B5 and intSize 3, the text of B5,
                                ' B6 and B7 is joined with no separator. Range.Text gives the
                                ' cell's displayed text, not its underlying value.
                                If intSize > 1 Then
                                    '複数行は下の行を順に繋ぐ（標記変換なし）
                                    intTop = rngWork.Row
                                    intCol = rngWork.Column
                                    strData = ""
                                    For intLes = 0 To (intSize - 1)
                                        ReleaseCOMObject(rngWork)
                                        rngWork = xlWork.Range(ConvertToLetter(intCol) & CStr(intTop + intLes))
                                        strData = strData & ConvStr(rngWork.Text)
                                    Next intLes
                                    ReleaseCOMObject(rngWork)
                                Else
                                    strData = ConvStr(rngWork.Text)
                                    ReleaseCOMObject(rngWork)
                                    '標記形式から格納形式へ
                                    Call S_CHG_DATE(0, ConvStr(rsData.Fields("標記形式").Value), strData)
                                End If

                                '親の路線は GetDaicho がキーに直した値
                                If intOya = 0 And strKomoku = "路線" Then
                                    strData = gtypeDaichoKey(intCnt).Rosen
                                End If

                                ' Only flag "1" items are checked and code-translated. Flag "3"
                                ' and "4" items still land in lstItem but are never written from
                                ' the sheet.
                                If strFlg = "1" Then
                                    If ChkData(False, strData, strType, intKeta, intSyosu) <> 0 Then
                                        '桁数エラー：書かずにログとセル着色（_Err_ の写しに残る）
                                        If gintErrWriteFlg = 0 Then
                                            OutErrLog("Err_log.txt", VB6.Format(CStr(Today), "yyyy/mm/dd"))
                                            gintErrWriteFlg = 1
                                        End If
                                        OutErrLog("Err_log.txt", strTable & "の" & strKomoku & "項目の桁数がオーバーしています。 道路台帳（" & gstrFile & " " & strSheet & "）を参照してください。")
                                        gblnOutErrFlg = True

                                        ' The range is reopened because the read range was already
                                        ' released. Clearing strFlg means the write loop skips
                                        ' this item: an existing row keeps its stored value, and a
                                        ' new row leaves that field unset.
                                        rngWork = xlWork.Range(strCodeRange)
                                        xlInterior = rngWork.Interior
                                        xlInterior.Color = RGB(255, 128, 128) '桁数エラー
                                        ReleaseCOMObject(xlInterior)
                                        ReleaseCOMObject(rngWork)
                                        strFlg = ""
                                    ElseIf strCode <> "" And strData <> "" Then
                                        qd = gprDB.CreateQueryDef("", "PARAMETERS [pCodeNo] Text, [pCode] Text; " & _
                                                "SELECT [コード内容] FROM [CODE] WHERE [コード変換表ＮＯ] = [pCodeNo] AND [コード] = [pCode]")
                                        qd.Parameters("pCodeNo").Value = strCode
                                        qd.Parameters("pCode").Value = strData
                                        rsCode = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
                                        If Not rsCode.EOF Then
                                            strCat = ConvStr(rsCode.Fields("コード内容").Value)
                                        End If
                                        rsCode.Close()
                                    End If
                                End If
                                ' The worksheet is released after every item, because the next
                                ' item may live on a different sheet.
                                ReleaseCOMObject(xlWork)

                                ' Empty values are still added to lstItem so that they overwrite
                                ' the stored value with Null. The flags track only whether any
                                ' header or detail value was non-empty, and an item that failed
                                ' the digit check still counts.
                                If strData <> "" Then
                                    If strMeisai = "" Then
                                        blnHead = True
                                    Else
                                        blnDetail = True
                                    End If
                                End If
                                lstItem.Add(New String() {strKomoku, strData, strFlg, strCat, strCode})
                            End If
                        End If
                        rsData.MoveNext()
                    Loop

                    'ページが無ければ終わり
                    If Not blnSheet Then Exit Do

                    '明細行のある表は明細行、無い表はヘッダ項目に値があれば1件
                    If blnDetailRow Then
                        blnHead = blnDetail
                    End If
                    ' A parent is written even when all its values are empty. The 整理番号２ and 整理番号３
                    ' values come from sheet items of those names when present; otherwise they are
                    ' "", which becomes "0000" on a new row.
                    If intOya = 0 Or blnHead Then
                        strSeiri2 = ""
                        strSeiri3 = ""
                        For Each av As String() In lstItem
                            If av(0) = "整理番号２" Then strSeiri2 = av(1)
                            If av(0) = "整理番号３" Then strSeiri3 = av(1)
                        Next

                        ' The same lstItem goes through the same steps twice, first to 施設DB and
                        ' then to 履歴DB. Each database decides separately whether its row is new.
                        For iDb = 1 To 2
                            If iDb = 1 Then
                                db = gSisetuDB
                            Else
                                db = gHistoryDB
                            End If
                            ' rsOya is opened by the parent key alone (intOya 0). rsKo is opened
                            ' with this row's 整理番号２ and is only set for grandchildren, so for a
                            ' child table the flag "4" copies find rsSrc as Nothing and are
                            ' skipped.
                            rsRec = pOpenDaichoRec(db, strTable, strKosyu, intCnt, intOya, strSeiri2, strSeiri3)
                            If intOya > 0 Then
                                rsOya = pOpenDaichoRec(db, gsOyaTableName(giOyaPos), gsOyaKousyuName(giOyaPos), intCnt, 0, "", "")
                            End If
                            If intOya = 2 Then
                                rsKo = pOpenDaichoRec(db, gsKoTableName(giKoPos), gsKoKousyuName(giKoPos), intCnt, 1, strSeiri2, "")
                            End If

                            ' When a parent is missing in 施設DB, the new 整理番号１ is stored in
                            ' gtypeDaichoKey before the 履歴DB pass, so 履歴DB is searched under that
                            ' new number. Missing in both databases gives miEntryFlg 1 and then 1
                            ' Or 2 = 3, while present in 施設DB only gives 2.
                            blnNew = rsRec.EOF
                            If blnNew Then
                                If intOya = 0 And iDb = 1 Then
                                    '施設DBに無い親は新しい整理番号１で追加（ReadDaicho が miEntryFlg で引き継ぐ）
                                    gtypeDaichoKey(intCnt).SeiriNo1 = MakeSeiriNo1(strTable, strKosyu, gsKojiArray(1))
                                    miEntryFlg = 1
                                ElseIf intOya = 0 Then
                                    miEntryFlg = miEntryFlg Or 2
                                End If
                                rsRec.AddNew()
                            Else
                                rsRec.Edit()
                            End If

                            ' When a flag "1" field's name ends in the full-width Ｃ and it has a
                            ' code table, the same-named field without the Ｃ receives the code
                            ' content. For example, 地建Ｃ would set 地建, or set it to Null when no
                            ' content was found.
                            For Each av As String() In lstItem
                                If av(2) = "1" Then
                                    If av(1) = "" Then
                                        rsRec.Fields(av(0)).Value = System.DBNull.Value
                                    Else
                                        rsRec.Fields(av(0)).Value = av(1)
                                    End If
                                    'コード項目（○○Ｃ）は名称（○○）にコード内容
                                    If av(4) <> "" And Right(av(0), 1) = "Ｃ" Then
                                        If av(3) = "" Then
                                            rsRec.Fields(Mid(av(0), 1, Len(av(0)) - 1)).Value = System.DBNull.Value
                                        Else
                                            rsRec.Fields(Mid(av(0), 1, Len(av(0)) - 1)).Value = av(3)
                                        End If
                                    End If
                                End If
                            Next

                            ' Copied values overwrite the sheet values written above. A Null
                            ' source field leaves the target as it is. The office fields come from
                            ' PTbl親, which the parent branch below refreshes, so processing the
                            ' parent first gives its children that parent's offices.
                            If intOya > 0 Then
                                '親（4 は子）の値を写す。Null は写さない（pSisetuUpdateOya と同じ）
                                For Each av As String() In lstCopy
                                    If av(1) = "3" Then
                                        rsSrc = rsOya
                                    Else
                                        rsSrc = rsKo
                                    End If
                                    If rsSrc IsNot Nothing AndAlso Not rsSrc.EOF Then
                                        If Not IsDBNull(rsSrc.Fields(av(0)).Value) Then
                                            rsRec.Fields(av(0)).Value = rsSrc.Fields(av(0)).Value
                                        End If
                                    End If
                                Next
                                rsSrc = Nothing
                                '事務所は親から
                                rsRec.Fields("地建Ｃ").Value = PTbl親.Var地建C
                                rsRec.Fields("地建").Value = PTbl親.Var地建
                                rsRec.Fields("事務所Ｃ").Value = PTbl親.Var事務所C
                                rsRec.Fields("事務所").Value = PTbl親.Var事務所
                                rsRec.Fields("出張所Ｃ").Value = PTbl親.Var出張所C
                                rsRec.Fields("出張所").Value = PTbl親.Var出張所
                            End If

                            ' Key fields are written only on new rows. An edited row keeps its
                            ' key, which is what pOpenDaichoRec matched it on. 整理番号１ is the new
                            ' number made above when the parent was missing in 施設DB.
                            If blnNew Then
                                'キー（整理番号の無い子・孫は '0000'：SetNewSeiriNo が採番）
                                rsRec.Fields("工事番号").Value = gsKojiArray(1)
                                rsRec.Fields("工種番号").Value = strKosyu
                                rsRec.Fields("路線").Value = gtypeDaichoKey(intCnt).Rosen
                                rsRec.Fields("現旧区分Ｃ").Value = gtypeDaichoKey(intCnt).GenkyuC
                                rsRec.Fields("整理番号１").Value = gtypeDaichoKey(intCnt).SeiriNo1
                                If intOya > 0 Then
                                    rsRec.Fields("整理番号２").Value = IIf(strSeiri2 = "", "0000", strSeiri2)
                                    ' rsOya is always open for child and grandchild tables, and
                                    ' 附図対応番号 stays unset when the parent row is not found.
                                    If Not rsOya.EOF Then
                                        rsRec.Fields("附図対応番号").Value = rsOya.Fields("附図対応番号").Value
                                    End If
                                End If
                                If intOya = 2 Then
                                    rsRec.Fields("整理番号３").Value = IIf(strSeiri3 = "", "0000", strSeiri3)
                                End If
                                If intOya = 0 Then
                                    '新しい親の事務所は入力画面の保存（pSisetuUpdate）と同じ
                                    If gsTikenName <> "" Then
                                        rsRec.Fields("地建").Value = gsTikenName
                                    End If
                                    ' Name fields are overwritten only when a name is set, but
                                    ' code fields are always written, even when the code is empty.
                                    rsRec.Fields("地建Ｃ").Value = gsTikenCode
                                    If gsJimshoName <> "" Then
                                        rsRec.Fields("事務所").Value = gsJimshoName
                                    End If
                                    rsRec.Fields("事務所Ｃ").Value = gsJimshoCode
                                    If gsShutyoName <> "" Then
                                        rsRec.Fields("出張所").Value = gsShutyoName
                                    End If
                                    rsRec.Fields("出張所Ｃ").Value = gsShutyoCode
                                End If
                            End If
                            ' Update commits this database's row. All three recordsets are then
                            ' closed, so the next pass opens fresh ones against the other
                            ' database.
                            rsRec.Update()

                            rsRec.Close() : rsRec = Nothing
                            If rsOya IsNot Nothing Then
                                rsOya.Close() : rsOya = Nothing
                            End If
                            If rsKo IsNot Nothing Then
                                rsKo.Close() : rsKo = Nothing
                            End If
                        Next iDb

                        If intOya = 0 Then
                            '子・孫に写す親の事務所
                            rsRec = pOpenDaichoRec(gSisetuDB, strTable, strKosyu, intCnt, 0, "", "")
                            If Not rsRec.EOF Then
                                PTbl親.Var地建C = rsRec.Fields("地建Ｃ").Value
                                PTbl親.Var地建 = rsRec.Fields("地建").Value
                                PTbl親.Var事務所C = rsRec.Fields("事務所Ｃ").Value
                                PTbl親.Var事務所 = rsRec.Fields("事務所").Value
                                PTbl親.Var出張所C = rsRec.Fields("出張所Ｃ").Value
                                PTbl親.Var出張所 = rsRec.Fields("出張所").Value
                            End If
                            rsRec.Close() : rsRec = Nothing
                        End If
                    End If

                    ' A parent table has exactly one record, so it stops after the first pass.
                    ' Child and grandchild tables keep going until some page sheet is missing.
                    If intOya = 0 Then Exit Do
                Loop
            End If

            ' On an exception, rows already committed by Update stay written, the user sees the
            ' message box, and the function returns False.
            rsData.Close() : rsData = Nothing
            UpdateDaicho = True

        Catch ex As Exception
            MsgBox("台帳読込でエラーが発生しました。(Module6:UpdateDaicho " & ex.Message & ")", MsgBoxStyle.Critical, "道路台帳読込")
            UpdateDaicho = False
        Finally
            ' Recordsets still open at an exception are closed here, and the COM objects still
            ' held are passed to ReleaseCOMObject.
            If rsData IsNot Nothing Then
                rsData.Close() : rsData = Nothing
            End If
            If rsRec IsNot Nothing Then
                rsRec.Close() : rsRec = Nothing
            End If
            If rsOya IsNot Nothing Then
                rsOya.Close() : rsOya = Nothing
            End If
            If rsKo IsNot Nothing Then
                rsKo.Close() : rsKo = Nothing
            End If
            ReleaseCOMObject(xlInterior)
            ReleaseCOMObject(rngWork)
            ReleaseCOMObject(xlWork)
        End Try

    End Function

    ''' <summary>
    ''' 表 strTable の gtypeDaichoKey(intCnt) の行を開く（SetNewSeiriNo と同じキー。intOya 1 は整理番号２、2 は整理番号３も）。
    ''' </summary>
    Private Function pOpenDaichoRec(ByVal db As DAO.Database, ByVal strTable As String, ByVal strKosyu As String, _
                                    ByVal intCnt As Integer, ByVal intOya As Integer, _
                                    ByVal strSeiri2 As String, ByVal strSeiri3 As String) As DAO.Recordset
        ' The caller owns the returned recordset and must close it. It is a dynaset, so
        ' UpdateDaicho can call Edit or AddNew on it directly.
        Dim qd As DAO.QueryDef
        Dim strPrm As String
        Dim strSQL As String

        ' The key values go in as Text parameters, but the table name cannot be a parameter and is
        ' written into the SQL text. The base key is 工事番号, 工種番号, 路線, 現旧区分Ｃ and 整理番号１.
        strPrm = "PARAMETERS [pKoji] Text, [pKosyu] Text, [pRosen] Text, [pGenkyu] Text, [pSeiri1] Text"
        strSQL = " SELECT * FROM [" & strTable & "] "
        strSQL = strSQL & " WHERE [工事番号] = [pKoji] AND [工種番号] = [pKosyu] "
        strSQL = strSQL & " AND [路線] = [pRosen] AND [現旧区分Ｃ] = [pGenkyu] AND [整理番号１] = [pSeiri1] "
        ' intOya 1 adds 整理番号２, and intOya 2 adds both 整理番号２ and 整理番号３, giving seven parameters.
        ' With intOya 0 the two strSeiri arguments are ignored.
        If intOya > 0 Then
            strPrm = strPrm & ", [pSeiri2] Text"
            strSQL = strSQL & " AND [整理番号２] = [pSeiri2] "
        End If
        If intOya = 2 Then
            strPrm = strPrm & ", [pSeiri3] Text"
            strSQL = strSQL & " AND [整理番号３] = [pSeiri3] "
        End If

        ' The parameter declaration and the SELECT are joined with ";", and the declared names
        ' must match the ones set below.
        qd = db.CreateQueryDef("", strPrm & ";" & strSQL)
        ' 工事番号 always comes from gsKojiArray(1), and 路線, 現旧区分Ｃ and 整理番号１ come from
        ' gtypeDaichoKey(intCnt), so they follow any change UpdateDaicho makes to that entry.
        qd.Parameters("pKoji").Value = gsKojiArray(1)
        qd.Parameters("pKosyu").Value = strKosyu
        qd.Parameters("pRosen").Value = gtypeDaichoKey(intCnt).Rosen
        qd.Parameters("pGenkyu").Value = gtypeDaichoKey(intCnt).GenkyuC
        qd.Parameters("pSeiri1").Value = gtypeDaichoKey(intCnt).SeiriNo1
        If intOya > 0 Then
            qd.Parameters("pSeiri2").Value = strSeiri2
        End If
        If intOya = 2 Then
            qd.Parameters("pSeiri3").Value = strSeiri3
        End If
        pOpenDaichoRec = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
    End Function

End Module
