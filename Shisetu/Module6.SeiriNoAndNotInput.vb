' Assigns missing serial numbers (整理番号２, 整理番号３) to the child and grandchild ledger rows of one
' parent record, and grays out and locks the cells of non-input items on ledger worksheets.
' SetNewSeiriNo walks the child tables of the parent picked by piOyaPos and filters every query by
' gsKojiArray(1) and the key in gtypeDaichoKey(piCnt), writing the new numbers into gSisetuDB.
' Bridge superstructure tables are renumbered from scratch together with their span tables. Other
' tables first have duplicates and orphans rejected, then rows still at '0000' get numbers after
' the current maximum. SetNotInput is independent: it reads item definitions from gprDB and
' applies them to each sheet passed in.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module6

    ''' <summary>
    ''' Returns True only after a consistency check fails and a message has been shown, so the
    ''' caller can stop. piCnt and piOyaPos are only read, as indexes into gtypeDaichoKey and the
    ''' parent arrays.
    ''' </summary>
    Public Function SetNewSeiriNo(ByRef piCnt%, ByRef piOyaPos%) As Boolean
        Dim rs0 As DAO.Recordset
        Dim rsKoHyo As DAO.Recordset
        Dim rsMagoHyo As DAO.Recordset
        Dim vRet() As String, vWK() As String
        Dim strSQL As String
        Dim strInList As String
        Dim i%, k%
        Dim seiriNo2%, seiriNo3%, seirino4%
        Dim iChk%

        ' False stays the result when every table passes its checks, so a normal run reports no
        ' problem.
        SetNewSeiriNo = False

        '工表テーブルセット
        Call pGetKoHyoTable(gprDB, gsOyaTableName(piOyaPos), gsOyaKousyuName(piOyaPos))

        ' Loops over giKoTableSu, gsKoTableName and gsKoKousyuName as they stand after
        ' pGetKoHyoTable has run for this parent.
        For i = 0 To giKoTableSu - 1
            ' Both bridge superstructure tables skip the '0000' fill-in and number every structure
            ' again from 0001, together with its rows in the matching span table (D017 or D027).
            If gsKoTableName(i) = "D015橋梁上部工" Or gsKoTableName(i) = "D025橋側歩道橋上部工" Then
                strSQL = " SELECT [整理番号２], [構造体番号] "
                strSQL = strSQL & " FROM [" & gsKoTableName(i) & "] "
                ' Doubling single quotes keeps a key value containing ' inside the SQL string
                ' literal; the same escaping is used for every key below.
                strSQL = strSQL & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                strSQL = strSQL & " AND [工種番号] = '" & gsKoKousyuName(i) & "' "
                strSQL = strSQL & " AND [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "' "
                strSQL = strSQL & " AND [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "' "
                strSQL = strSQL & " AND [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "' "
                ' INT sorts structure numbers as numbers, so "10" comes after "9"; this order
                ' decides which 整理番号２ each structure receives below.
                strSQL = strSQL & " ORDER BY INT([構造体番号]) "
                rsKoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If rsKoHyo.EOF = False Then
                    'インサートした構造体一覧
                    strInList = ""
                    Do Until rsKoHyo.EOF = True
                        ' Each structure number is added with a leading ", ", and Mid(strInList,
                        ' 2) later drops the first comma. Example: structures 1 and 2 give ", '1'
                        ' , '2' ", which becomes " '1' , '2' " inside NOT IN.
                        strInList = strInList & ", '" & Replace(ConvStr(rsKoHyo.Fields("構造体番号").Value), "'", "''") & "' "
                        rsKoHyo.MoveNext()
                    Loop
                    ' Always true here, because at least one row was read above.
                    If strInList <> "" Then
                        '台帳にあって構造体にない構造体番号
                        strSQL = " SELECT [構造体番号] "
                        'インデックス構造体番号対応
                        If gsKoTableName(i) = "D015橋梁上部工" Then
                            strSQL = strSQL & " FROM [D017橋梁径間] "
                        Else
                            strSQL = strSQL & " FROM [D027橋側歩道橋径間] "
                        End If
                        strSQL = strSQL & " WHERE [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "' "
                        If gsKoTableName(i) = "D015橋梁上部工" Then
                            strSQL = strSQL & " AND [工種番号] = 'D010' "
                        Else
                            strSQL = strSQL & " AND [工種番号] = 'D020' "
                        End If
                        strSQL = strSQL & " AND [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "' "
                        strSQL = strSQL & " AND [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "' "
                        strSQL = strSQL & " AND [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "' "
                        'インデックス構造体番号対応
                        strSQL = strSQL & " AND [構造体番号] NOT IN (" & Mid(strInList, 2) & ") "
                        'インデックス構造体番号対応
                        strSQL = strSQL & " GROUP BY [構造体番号] "
                        ' Any span row whose structure number has no superstructure row breaks the
                        ' parent/child rule, so the whole run stops with a message and returns
                        ' True.
                        rs0 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        If rs0.EOF = False Then
                            MsgBox("道路台帳（" & gstrFile & "）の構造体番号項目の親子孫関係が成立していないものがあります。" & vbCrLf & "台帳を修正して下さい。", MsgBoxStyle.Exclamation)
                            SetNewSeiriNo = True
                            ' Leaves rs0 and rsKoHyo open; the cleanup block closes them.
                            GoTo SetNewSeiriNo_Exit
                        End If
                        rs0.Close()
                        rs0 = Nothing
                    End If
                    ' Rewinds to walk the same ordered structures again, now renumbering them.
                    rsKoHyo.MoveFirst()
                    ' seirino4 is the new 整理番号２, counted from 1 in structure order.
                    seirino4 = 1
                    Do Until rsKoHyo.EOF = True
                        strSQL = " SELECT [整理番号２], [整理番号３] "
                        'インデックス構造体番号対応
                        If gsKoTableName(i) = "D015橋梁上部工" Then
                            strSQL = strSQL & " FROM [D017橋梁径間] "
                        Else
                            strSQL = strSQL & " FROM [D027橋側歩道橋径間] "
                        End If
                        strSQL = strSQL & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                        If gsKoTableName(i) = "D015橋梁上部工" Then
                            strSQL = strSQL & " AND [工種番号] = 'D010' "
                        Else
                            strSQL = strSQL & " AND [工種番号] = 'D020' "
                        End If
                        strSQL = strSQL & " AND [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "' "
                        strSQL = strSQL & " AND [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "' "
                        strSQL = strSQL & " AND [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "' "
                        'インデックス構造体番号対応
                        strSQL = strSQL & " AND [構造体番号] = '" & Replace(ConvStr(rsKoHyo.Fields("構造体番号").Value), "'", "''") & "' "
                        'インデックス構造体番号対応
                        strSQL = strSQL & " ORDER BY INT([径間番号]), INT([支間番号]) "
                        ' Spans of one structure are taken in numeric order of 径間番号, then 支間番号.
                        rs0 = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        ' k restarts for each structure. Example: a second structure with three
                        ' spans gives all three 整理番号２ '0002' and 整理番号３ '0001', '0002' and '0003'.
                        k = 1
                        Do Until rs0.EOF = True
                            rs0.Edit()
                            rs0.Fields("整理番号２").Value = VB6.Format(seirino4, "0000")
                            rs0.Fields("整理番号３").Value = VB6.Format(k, "0000")
                            rs0.Update()
                            rs0.MoveNext()
                            k = k + 1
                        Loop
                        rs0.Close()
                        rs0 = Nothing
                        ' The superstructure row gets the same 整理番号２ as its spans, which keeps the
                        ' two tables linked.
                        rsKoHyo.Edit()
                        rsKoHyo.Fields("整理番号２").Value = VB6.Format(seirino4, "0000")
                        rsKoHyo.Update()
                        rsKoHyo.MoveNext()
                        seirino4 = seirino4 + 1
                    Loop
                End If
            Else
                ' vRet(0) will hold the highest existing 整理番号２ of this table.
                ReDim Preserve vRet(0)

                ' Rejects a table where a real 整理番号２ appears twice; '0000' is left out because it
                ' marks rows not yet numbered, and several may exist.
                strSQL = " SELECT [整理番号２],COUNT(*) AS MAXCOUNT "
                strSQL = strSQL & " FROM  [" & gsKoTableName(i) & "] "
                strSQL = strSQL & " WHERE [工事番号]    ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                strSQL = strSQL & " AND   [工種番号]    = '" & gsKoKousyuName(i) & "'"
                strSQL = strSQL & " AND   [路線]        = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                strSQL = strSQL & " AND   [現旧区分Ｃ]  = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                strSQL = strSQL & " AND   [整理番号１]  = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                strSQL = strSQL & " AND   [整理番号２]  <> '0000'"
                strSQL = strSQL & " GROUP BY [整理番号２]"
                rsKoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Do Until rsKoHyo.EOF = True
                    If CInt(rsKoHyo.Fields("MAXCOUNT").Value) > 1 Then
                        MsgBox("[" & gsKoTableName(i) & "]の整理番号２[" & ConvStr(rsKoHyo.Fields("整理番号２").Value) & "]が重複しています。" & vbCrLf & "台帳を修正して下さい。", MsgBoxStyle.Exclamation)
                        SetNewSeiriNo = True
                        GoTo SetNewSeiriNo_Exit
                    End If
                    rsKoHyo.MoveNext()
                Loop
                rsKoHyo.Close()
                rsKoHyo = Nothing

                ' MAX works on text, which gives the numeric maximum only while all values are
                ' zero-padded to the same width. With no matching rows the value is Null, so
                ' '0000' is used and numbering starts at 0001.
                strSQL = " SELECT MAX([整理番号２]) AS [MAX整理番号２] "
                strSQL = strSQL & " FROM  [" & gsKoTableName(i) & "] "
                strSQL = strSQL & " WHERE [工事番号]    ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                strSQL = strSQL & " AND   [工種番号]    = '" & gsKoKousyuName(i) & "'"
                strSQL = strSQL & " AND   [路線]        = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                strSQL = strSQL & " AND   [現旧区分Ｃ]  = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                strSQL = strSQL & " AND   [整理番号１]  = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                rsKoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rsKoHyo.Fields("MAX整理番号２").Value) = True Then
                    vRet(0) = "0000"
                Else
                    vRet(0) = ConvStr(rsKoHyo.Fields("MAX整理番号２").Value)
                End If
                rsKoHyo.Close()
                rsKoHyo = Nothing

                strSQL = " SELECT [整理番号２] "
                strSQL = strSQL & " FROM [" & gsKoTableName(i) & "] "
                strSQL = strSQL & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                strSQL = strSQL & " AND [工種番号] = '" & gsKoKousyuName(i) & "' "
                strSQL = strSQL & " AND [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "' "
                strSQL = strSQL & " AND [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "' "
                strSQL = strSQL & " AND [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "' "
                strSQL = strSQL & " AND [整理番号２] = '0000'"
                rsKoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' New numbers continue after the maximum. Example: max '0003' and two '0000' rows
                ' give '0004' and '0005'. There is no ORDER BY, so which row gets which number
                ' follows the recordset's order.
                seiriNo2 = CShort(vRet(0))
                Do Until rsKoHyo.EOF = True
                    seiriNo2 = seiriNo2 + 1
                    rsKoHyo.Edit()
                    rsKoHyo.Fields("整理番号２").Value = VB6.Format(seiriNo2, "0000")
                    rsKoHyo.Update()
                    rsKoHyo.MoveNext()
                Loop

                '孫票テーブルセット
                Call pGetMagoHyoTable(gprDB, gsKoTableName(i), gsKoKousyuName(i))
                ' Grandchild tables are checked after the child table was numbered, so the orphan
                ' check sees the child's new values.
                For k = 0 To giMagoTableSu - 1
                    strSQL = " SELECT [整理番号２] "
                    strSQL = strSQL & " FROM  [" & gsMagoTableName(k) & "] AS [TA]"
                    strSQL = strSQL & " WHERE [工事番号]    ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    strSQL = strSQL & " AND   [工種番号]    = '" & gsMagoKousyuName(k) & "'"
                    strSQL = strSQL & " AND   [路線]        = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                    strSQL = strSQL & " AND   [現旧区分Ｃ]  = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号１]  = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                    ' Finds grandchild rows whose 整理番号２ has no child row with the same value for
                    ' the same 工事番号, 路線, 現旧区分Ｃ and 整理番号１.
                    strSQL = strSQL & " AND NOT EXISTS("
                    strSQL = strSQL & "SELECT [整理番号２] FROM [" & gsKoTableName(i) & "]"
                    strSQL = strSQL & " WHERE [工事番号] ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    strSQL = strSQL & " AND   [工種番号] = '" & gsMagoKousyuName(k) & "'"
                    strSQL = strSQL & " AND   [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                    strSQL = strSQL & " AND   [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号２] = [TA].[整理番号２])"
                    rsMagoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If rsMagoHyo.EOF = False Then
                        MsgBox("[" & gsMagoTableName(k) & "]の整理番号２に親子関係が成立していないものがあります。" & vbCrLf & "台帳を修正して下さい。", MsgBoxStyle.Exclamation)
                        SetNewSeiriNo = True
                        GoTo SetNewSeiriNo_Exit
                    End If
                    rsMagoHyo.Close()
                    rsMagoHyo = Nothing

                    ' Rejects a repeated 整理番号３ within one 整理番号２; '0000' is left out as not yet
                    ' numbered.
                    strSQL = " SELECT [整理番号２],[整理番号３],COUNT(*) AS MAXCOUNT "
                    strSQL = strSQL & " FROM  [" & gsMagoTableName(k) & "] "
                    strSQL = strSQL & " WHERE [工事番号]    ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    strSQL = strSQL & " AND   [工種番号]    = '" & gsMagoKousyuName(k) & "'"
                    strSQL = strSQL & " AND   [路線]        = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                    strSQL = strSQL & " AND   [現旧区分Ｃ]  = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号１]  = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号３]  <> '0000'"
                    strSQL = strSQL & " GROUP BY [整理番号２],[整理番号３]"
                    rsMagoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    Do Until rsMagoHyo.EOF = True
                        If CInt(rsMagoHyo.Fields("MAXCOUNT").Value) > 1 Then
                            MsgBox("[" & gsMagoTableName(k) & "]の整理番号３[" & ConvStr(rsMagoHyo.Fields("整理番号３").Value) & "]が重複しています。" & vbCrLf & "台帳を修正して下さい。", MsgBoxStyle.Exclamation)
                            SetNewSeiriNo = True
                            GoTo SetNewSeiriNo_Exit
                        End If
                        rsMagoHyo.MoveNext()
                    Loop
                    rsMagoHyo.Close()
                    rsMagoHyo = Nothing

                    ' One row per 整理番号２ with its highest 整理番号３. '0000' counts toward MAX, so a
                    ' group whose rows are all '0000' starts at 0001.
                    strSQL = " SELECT [整理番号２],MAX([整理番号３]) AS [MAX整理番号３] "
                    strSQL = strSQL & " FROM  [" & gsMagoTableName(k) & "] "
                    strSQL = strSQL & " WHERE [工事番号]    ='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    strSQL = strSQL & " AND   [工種番号]    = '" & gsMagoKousyuName(k) & "'"
                    strSQL = strSQL & " AND   [路線]        = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "'"
                    strSQL = strSQL & " AND   [現旧区分Ｃ]  = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "'"
                    strSQL = strSQL & " AND   [整理番号１]  = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "'"
                    strSQL = strSQL & " GROUP BY [整理番号２]"
                    strSQL = strSQL & " ORDER BY [整理番号２]"
                    rsMagoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' iChk counts the groups. vRet and vWK are parallel arrays (group key, group
                    ' max) that ReDim Preserve resizes on each row, so UBound ends at the group
                    ' count minus one.
                    iChk = 0
                    Do Until rsMagoHyo.EOF = True
                        ReDim Preserve vRet(iChk)
                        ReDim Preserve vWK(iChk)
                        vRet(iChk) = ConvStr(rsMagoHyo.Fields("整理番号２").Value)
                        If IsDBNull(rsMagoHyo.Fields("MAX整理番号３").Value) = True Then
                            vWK(iChk) = "0000"
                        Else
                            vWK(iChk) = ConvStr(rsMagoHyo.Fields("MAX整理番号３").Value)
                        End If
                        iChk = iChk + 1
                        rsMagoHyo.MoveNext()
                    Loop
                    rsMagoHyo.Close()
                    rsMagoHyo = Nothing

                    ' With no groups, vRet and vWK still hold earlier contents, so they are used
                    ' only when this table produced at least one group.
                    If iChk > 0 Then
                        For iChk = 0 To UBound(vWK)
                            strSQL = " SELECT [整理番号３] "
                            strSQL = strSQL & " FROM [" & gsMagoTableName(k) & "] "
                            strSQL = strSQL & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                            strSQL = strSQL & " AND [工種番号] = '" & gsMagoKousyuName(k) & "' "
                            strSQL = strSQL & " AND [路線] = '" & Replace(gtypeDaichoKey(piCnt).Rosen, "'", "''") & "' "
                            strSQL = strSQL & " AND [現旧区分Ｃ] = '" & Replace(gtypeDaichoKey(piCnt).GenkyuC, "'", "''") & "' "
                            strSQL = strSQL & " AND [整理番号１] = '" & Replace(gtypeDaichoKey(piCnt).SeiriNo1, "'", "''") & "' "
                            strSQL = strSQL & " AND [整理番号２] = '" & Replace(vRet(iChk), "'", "''") & "'"
                            strSQL = strSQL & " AND [整理番号３] = '0000'"
                            rsMagoHyo = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            ' Each 整理番号２ group continues from its own maximum, independently of
                            ' the other groups.
                            seiriNo3 = CShort(vWK(iChk))
                            Do Until rsMagoHyo.EOF = True
                                seiriNo3 = seiriNo3 + 1
                                rsMagoHyo.Edit()
                                rsMagoHyo.Fields("整理番号３").Value = VB6.Format(seiriNo3, "0000")
                                rsMagoHyo.Update()
                                rsMagoHyo.MoveNext()
                            Loop
                            rsMagoHyo.Close()
                            rsMagoHyo = Nothing
                        Next iChk
                    End If
                Next k
            End If
            ' Closes whichever rsKoHyo the branch left open: the structure list or the '0000'
            ' rows.
            rsKoHyo.Close()
            rsKoHyo = Nothing
        Next i

        ' The normal path skips the cleanup block, because every recordset was already closed
        ' inside the loops.
        Exit Function
SetNewSeiriNo_Exit:
        ' Errors are ignored here because rs0 is Nothing unless the failure came from the span
        ' check, and any recordset may already be closed.
        On Error Resume Next
        rs0.Close()
        rs0 = Nothing
        rsMagoHyo.Close()
        rsMagoHyo = Nothing
        rsKoHyo.Close()
        rsKoHyo = Nothing
    End Function

    '2012/05/02 追加
    '2013/06/27 Excel描画速度改良
    ''' <summary>入力不可のの項目のセルをグレーアウト＆ロック</summary>
    Private Sub SetNotInput(ByRef xlSheets As Excel.Sheets)
        ' For every sheet, reads the items flagged as not input that have a cell on that sheet,
        ' then locks their ledger cell and decode cell and paints them gray.
        Dim eAt%
        Dim rs As DAO.Recordset
        Dim cellNo$
        Dim strSQL$
        Dim tmpsheetname$
        Dim xlRange As Excel.Range = Nothing
        Dim xlInterior As Excel.Interior = Nothing
        Dim xlWork As Excel.Worksheet = Nothing
        ' The Try encloses the whole sheet loop, so an error on one sheet also ends processing of
        ' all later sheets.
        Try
            For Each xlWork In xlSheets

                '***** デフォルト値コントロール値あり *****
                eAt = InStr(xlWork.Name, " (")
                ' A name with a " (" suffix is cut before it. Example: "Sheet (2)" becomes
                ' "Sheet", so a copied sheet matches the same 台帳シート名 definitions.
                tmpsheetname = xlWork.Name
                If eAt > 0 Then
                    tmpsheetname = Microsoft.VisualBasic.Left(xlWork.Name, eAt - 1)
                End If
                strSQL = ""
                strSQL = strSQL & "SELECT A.[表番号], A.[ＤＢ表名], A.[ＤＢ項目名], A.[入力対象有無フラグ], "
                strSQL = strSQL & "       B.[台帳表示項目], B.[台帳ファイル名], B.[台帳シート名], B.[台帳セル番地], B.[デコードセル], B.[明細行], B.[MAX明細行], B.[MAX分割行], B.[分割文字数], B.[備考] "
                strSQL = strSQL & " FROM komoku as A INNER JOIN EXCELDAICHOU as B "
                strSQL = strSQL & "      ON (A.[ＤＢ項目名] = B.[ＤＢ項目名]) AND (A.[ＤＢ表名] = B.[ＤＢ表名]) "
                '2013/06/26 修正 -------------------------------------------------------------------------------- Start
                strSQL = strSQL & " WHERE A.[入力対象有無フラグ]='0'"
                ' Only items with 入力対象有無フラグ '0' that have a cell address on this sheet are
                ' returned.
                strSQL = strSQL & "      AND B.[台帳セル番地] Is Not NULL AND B.[台帳シート名]='" & Replace(tmpsheetname, "'", "''") & "'"
                '2013/06/26 修正 -------------------------------------------------------------------------------- End
                rs = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                ' The recordset is only read, which is why it was opened as a snapshot.
                Do Until rs.EOF = True

                    If Not IsDBNull(rs.Fields("台帳セル番地").Value) Then
                        cellNo = ConvStr(rs.Fields("台帳セル番地").Value)
                        ' Locked is set on the whole merge area so a merged cell locks as a unit,
                        ' while the color is applied to the addressed range. In Excel, Locked has
                        ' effect only once the sheet is protected.
                        xlRange = xlWork.Range(cellNo)
                        Dim xlMergeArea As Excel.Range = xlRange.MergeArea
                        xlMergeArea.Locked = True
                        ReleaseCOMObject(xlMergeArea)

                        xlInterior = xlRange.Interior
                        xlInterior.Color = RGB(128, 128, 128)
                        ReleaseCOMObject(xlInterior)
                        ReleaseCOMObject(xlRange)
                    End If

                    ' The decode cell, when defined, gets the same lock and gray fill as the
                    ' ledger cell.
                    If Not IsDBNull(rs.Fields("デコードセル").Value) Then
                        cellNo = ConvStr(rs.Fields("デコードセル").Value)
                        xlRange = xlWork.Range(cellNo)
                        Dim xlDecodeMergeArea As Excel.Range = xlRange.MergeArea
                        xlDecodeMergeArea.Locked = True
                        ReleaseCOMObject(xlDecodeMergeArea)

                        xlInterior = xlRange.Interior
                        xlInterior.Color = RGB(128, 128, 128)
                        ReleaseCOMObject(xlInterior)
                        ReleaseCOMObject(xlRange)
                    End If

                    rs.MoveNext()
                Loop
                rs.Close()
                rs = Nothing

                ' Each sheet's reference is released at the end of its pass rather than held until
                ' the loop ends.
                ReleaseCOMObject(xlWork)
            Next
        Catch ex As Exception
            ' The error is shown and not rethrown, so the caller carries on as if the sub had
            ' finished.
            MsgBox("入力不可のの項目のセルをグレーアウト＆ロックでエラーが発生しました。(Module6:SetNotInput " & ex.Message & ")", vbCritical)
        Finally
            ' rs is still set here only when the failure happened partway through a sheet, because
            ' each sheet sets it to Nothing after closing it.
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
            ' Releases any COM reference the exception left held.
            ReleaseCOMObject(xlInterior)
            ReleaseCOMObject(xlRange)
            ReleaseCOMObject(xlWork)
        End Try
    End Sub
End Module
