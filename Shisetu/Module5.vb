' Imports a comma-separated facility file into DAO databases, and counts how many of its records
' one facility would contribute. Save_SisetuInfo reads the file at gKsjFilePath line by line. The
' file starts with a CF record. Each DM header picks a target table through hyo and maps its
' columns to fields through komoku. DT data records are written when their three key columns equal
' gMichiKey(glSisetuCnt). Rows go to gSisetuDB and, when gblnDaichouFlg is set, also to
' gHistoryDB, and MakeSeiriNo1 supplies a fresh year-prefixed 整理番号１ when a row is saved as a
' separate entry.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module Module5
    ''' <summary>
    ''' Returns -1 when an open helper returns 1, when the first line is not a CF record, or on an
    ''' untrapped run-time error. Returns -2 when the user picks Cancel. Otherwise the return value
    ''' is never assigned, so the Integer default of 0 comes back.
    ''' </summary>
    Function Save_SisetuInfo() As Integer
        Dim fno As Short
        Dim sBuf As String
        Dim sLines() As String
        Dim sKoshuNo As String
        Dim sKoujiNo As String
        Dim i As Integer
        Dim sDbTableName As String
        Dim sDbKoumokuName As String
        Dim vVal As Object
        Dim j As Integer
        Dim k As Integer
        Dim iType As Short
        Dim iRecordCount As Integer
        Dim iUpdate As Short
        Dim oDes As String
        Dim sDatabase() As String
        Dim sSisetu As String
        Dim oComb As String
        Dim rs As DAO.Recordset
        Dim sSQL As String
        Dim dbKs As DAO.Database
        Dim jMax As Integer
        Dim iMax As Integer
        Dim sMsg As String
        Dim sKbn As String
        Dim iFileNo As Short

        Dim iItemMax As Integer
        Dim iSaveFlg() As Integer
        Dim sSavedSeiriNo1 As String
        Dim sSavedSeiriNo1Joken As String

        On Error GoTo Err_SisetuInfoSave

        ' Uses the fixed file number 1, so this call falls into the error path if that number is
        ' already open.
        Call FileOpen(1, gKsjFilePath, OpenMode.Input)

        i = CInt(pPrOpenDB())
        If i = 1 Then GoTo Err_SisetuInfoSave

        i = CInt(pSisetuOpenDB())
        If i = 1 Then GoTo Err_SisetuInfoSave

        ' iMax is how many databases each DT row is written to: 1 for gSisetuDB only, 2 when the
        ' history database is also open.
        If gblnDaichouFlg = True Then
            i = pHistoryOpenDB
            If i = 1 Then GoTo Err_SisetuInfoSave
            iMax = 2
        Else
            iMax = 1
        End If

        ' jMax lets the first line be checked, iRecordCount drives the progress label, and iUpdate
        ' starts at 0 so rows are appended unless a prompt changes it.
        jMax = 0
        iRecordCount = 0
        iUpdate = 0

        Do While EOF(1) = False

            jMax = jMax + 1
            Application.DoEvents()
            sBuf = LineInput(1)
            ' Quotes are stripped before splitting, so field positions are counted purely by
            ' commas.
            sBuf = ConvStr(Replace(sBuf, """", ""))
            sLines = Split(sBuf, ",")

            ' Any first record other than CF aborts with -1; the CF record's third field is read
            ' into fno.
            If jMax = 1 Then
                If sLines(0) = "CF" Then
                    fno = CShort(sLines(2))
                Else
                    GoTo Err_SisetuInfoSave
                End If
            End If

            ' A DM record has the facility display name in field 1 and input item names from field
            ' 2 on. It resets the table, the type and the column map used by the DT records that
            ' follow.
            If sLines(0) = "DM" Then


                ' Marks the start of a new DM block, so the first saved DT row below may delete
                ' matching rows before re-adding them.
                iItemMax = 1
                sSavedSeiriNo1Joken = "SELECT 工種番号, ＤＢ表名, 親子孫関係フラグ, 入力対象有無フラグ"
                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " FROM hyo"
                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " WHERE 表示施設名 = '" & Replace(sLines(1), "'", "''") & "'"

                rs = gprDB.OpenRecordset(sSavedSeiriNo1Joken, DAO.RecordsetTypeEnum.dbOpenDynaset)

                ' A facility is accepted only when its input-target flag is 1. Otherwise iType -1
                ' makes every DT row be skipped until the next DM.
                If Not rs.EOF AndAlso rs.Fields(3).Value = 1 Then
                    sKoshuNo = rs.Fields(0).Value
                    sDbTableName = rs.Fields(1).Value
                    iType = rs.Fields(2).Value
                Else
                    sKoshuNo = ""
                    sDbTableName = ""
                    iType = -1
                End If

                rs.Close()

                ' sDatabase(n) holds the field for file column n + 2, and an empty string marks a
                ' column with no komoku entry. E.g. a DM line with five fields yields sDatabase(0)
                ' to sDatabase(2).
                ReDim sDatabase(0)

                If iType <> -1 Then
                    For k = 2 To UBound(sLines)

                        Application.DoEvents()

                        sSavedSeiriNo1Joken = "SELECT ＤＢ項目名"
                        sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " FROM komoku"
                        sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " WHERE ＤＢ表名 = '" & Replace(sDbTableName, "'", "''") & "'"
                        sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 入力時項目名 = '" & Replace(sLines(k), "'", "''") & "'"

                        rs = gprDB.OpenRecordset(sSavedSeiriNo1Joken, DAO.RecordsetTypeEnum.dbOpenDynaset)

                        ReDim Preserve sDatabase(k - 2)
                        If Not rs.EOF Then
                            sDatabase(k - 2) = rs.Fields(0).Value
                        Else
                            sDatabase(k - 2) = ""
                        End If

                        rs.Close()

                    Next
                End If

            End If

            ' A DT record is saved only inside an accepted DM block and only when its three key
            ' columns match the current gMichiKey entry; giKeyPos1 to giKeyPos3 are positions in
            ' the split line.
            If sLines(0) = "DT" Then
                '２行目の名称が一致した場合、今度は整理番号が一致するか調べる      ２行目以降の時だけ実行
                If iType <> -1 Then
                    '不一致なら飛ばす
                    If sLines(giKeyPos1) = gMichiKey(glSisetuCnt).Rosen And _
                       sLines(giKeyPos2) = gMichiKey(glSisetuCnt).GenkyuC And _
                       sLines(giKeyPos3) = gMichiKey(glSisetuCnt).SeiriNo1 Then

                        '現在データベースにデータが存在するか調べる
                        '現在データベースを検索
                        If iType = 1 Then
                            ' When the hyo flag is 1, the count of existing rows with the same
                            ' 工種番号, 工事番号 and keys decides which prompt is shown, and so whether
                            ' the row is appended or replaced.
                            sSavedSeiriNo1Joken = "SELECT COUNT(*)"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " FROM " & sDbTableName
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " WHERE 工種番号 = '" & Replace(sKoshuNo, "'", "''") & "'"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 工事番号 = '" & Replace(gtypeSisetuKey.kojiNo, "'", "''") & "'"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 路線 = '" & Replace(sLines(giKeyPos1), "'", "''") & "'"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 現旧区分Ｃ = '" & Replace(sLines(giKeyPos2), "'", "''") & "'"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 整理番号１ = '" & Replace(sLines(giKeyPos3), "'", "''") & "'"
                            rs = gSisetuDB.OpenRecordset(sSavedSeiriNo1Joken, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            vVal = rs.Fields(0).Value
                            rs.Close()
                            If vVal > 0 Then
                                sMsg = "同一工事において重複する施設がデータベースに登録済みです。" & Chr(13)
                                sMsg = sMsg & "別途に保存しますか？" & Chr(13) & Chr(13)
                                sMsg = sMsg & "別途に保存する場合は「はい」、上書き保存する場合は「いいえ」、"
                                sMsg = sMsg & "保存しない場合は「ｷｬﾝｾﾙ」をクリックしてください。"
                                ' vbOKCancel (1) plus vbAbortRetryIgnore (2) makes 3, the value of
                                ' vbYesNoCancel, so the box offers Yes, No and Cancel. Here Yes
                                ' appends under a new number and No replaces the existing rows.
                                i = MsgBox(sMsg, vbOKCancel + vbAbortRetryIgnore + vbQuestion, "修正元からのデータ選択")
                                Select Case i
                                    Case vbYes
                                        iUpdate = 0
                                    Case vbNo
                                        iUpdate = 1
                                    Case vbCancel
                                        ' Cancel returns -2 without undoing rows already written
                                        ' for earlier DT lines.
                                        GoTo Cancel_SisetuInfoSave
                                End Select
                            Else

                                ' With no existing row the meaning flips. Yes sets iUpdate to 1,
                                ' so the delete below finds nothing and the file's 整理番号１ is kept.
                                ' No makes MakeSeiriNo1 issue a new number.
                                sMsg = "このデータを変更しますか？" & Chr(13) & Chr(13)
                                sMsg = sMsg & "変更して保存する場合は「はい」、変更しないで保存する場合は「いいえ」、"
                                sMsg = sMsg & "保存しない場合は「ｷｬﾝｾﾙ」をクリックしてください。"
                                i = MsgBox(sMsg, vbOKCancel + vbAbortRetryIgnore + vbQuestion, "修正元からのデータ選択")
                                Select Case i
                                    Case vbYes
                                        iUpdate = 1
                                    Case vbNo
                                        iUpdate = 0
                                    Case vbCancel
                                        GoTo Cancel_SisetuInfoSave
                                End Select
                            End If
                        End If

                        ' Writes the same row to each open database in turn. Rows of tables whose
                        ' flag is not 1 skip the prompts and reuse the iUpdate left by earlier
                        ' rows, which is 0 at the start.
                        For k = 1 To iMax

                            If k = 1 Then
                                dbKs = gSisetuDB
                            Else
                                dbKs = gHistoryDB
                            End If

                            '置換が可能ならば置き換えるために、変更したいデータを先に消去しておく
                            If iUpdate = 1 And iItemMax = 1 Then
                                sSavedSeiriNo1Joken = "DELETE FROM " & sDbTableName
                                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " WHERE 工種番号 = '" & Replace(sKoshuNo, "'", "''") & "'"
                                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 工事番号 = '" & Replace(gtypeSisetuKey.kojiNo, "'", "''") & "'"
                                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 路線 = '" & Replace(sLines(giKeyPos1), "'", "''") & "'"
                                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 現旧区分Ｃ = '" & Replace(sLines(giKeyPos2), "'", "''") & "'"
                                sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " AND 整理番号１ = '" & Replace(sLines(giKeyPos3), "'", "''") & "'"
                                dbKs.Execute(sSavedSeiriNo1Joken)
                            End If

                            sSavedSeiriNo1Joken = "SELECT *"
                            sSavedSeiriNo1Joken = sSavedSeiriNo1Joken & " FROM " & sDbTableName
                            ' The whole table is opened only to append one row. 工種番号 and 工事番号 come
                            ' from the DM lookup and the global key, not from the file.
                            rs = dbKs.OpenRecordset(sSavedSeiriNo1Joken, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            rs.AddNew()
                            rs.Fields("工種番号").Value = sKoshuNo
                            rs.Fields("工事番号").Value = gtypeSisetuKey.kojiNo

                            ' sLines(i + 2) is the file value for sDatabase(i). Columns mapped to
                            ' イメージ are never written.
                            For i = 0 To UBound(sDatabase)
                                Application.DoEvents()
                                '例外条件処理 このあたり共通編作成者以外は触らないこと
                                Select Case sDatabase(i)
                                    '座標の更新はそこには無い場所としているため、ここに書いても無駄
                                    Case "イメージ"

                                    Case "整理番号１"
                                        ' The number is worked out only on the gSisetuDB pass and
                                        ' published in gsDbSavedSeiri1. The history pass writes
                                        ' the same value, and for flags other than 1 the value
                                        ' left by an earlier row is written.
                                        If iType = 1 And k = 1 Then
                                            If iUpdate = 0 Then
                                                sSavedSeiriNo1 = MakeSeiriNo1(sDbTableName, sKoshuNo, gtypeSisetuKey.kojiNo)
                                            Else
                                                sSavedSeiriNo1 = sLines(i + 2)
                                            End If
                                            gsDbSavedSeiri1 = sSavedSeiriNo1
                                        End If
                                        rs.Fields("整理番号１").Value = sSavedSeiriNo1

                                    Case Else
                                        ' Empty values and unmapped columns are skipped, so the
                                        ' new row keeps the table's defaults for them. A value the
                                        ' field rejects is dropped silently by Resume Next before
                                        ' error trapping is restored.
                                        If sLines(i + 2) <> "" And sDatabase(i) <> "" Then
                                            On Error Resume Next
                                            rs.Fields(sDatabase(i)).Value = sLines(i + 2)
                                            On Error GoTo Err_SisetuInfoSave
                                        End If
                                End Select
                            Next

                            rs.Update()
                            rs.Close()
                        Next

                        iRecordCount = iRecordCount + 1

                        ' Progress is rows saved against glRecordMax. E.g. 3 of 12 shows 25 %, and
                        ' the ##0 format gives a whole number.
                        frmMsg.lblJoukyou.Text = "処理状況　：　" & VB6.Format(iRecordCount / glRecordMax * 100, "##0") & " %"
                        Application.DoEvents()
                        ' Clearing iItemMax stops the next DT row in this block from deleting the
                        ' rows just added.
                        iItemMax = 0
                    End If


                End If
            End If
        Loop

        ' Reached only after the whole file has been read, so the function returns 0.
        frmMsg.lblJoukyou.Text = "処理状況　：　100 %"
        Application.DoEvents()

        Call FileClose(1)
        Exit Function

Err_SisetuInfoSave:

        Save_SisetuInfo = -1
        Call FileClose(1)
        Exit Function

Cancel_SisetuInfoSave:

        Save_SisetuInfo = -2
        Call FileClose(1)
        Exit Function

    End Function
    ''' <summary>
    ''' Builds the next 整理番号１ for a 工種番号 and 工事番号 from the current four-digit year and a four-digit
    ''' sequence, looking only at values in gSisetuDB. In DAO's LIKE each # matches one digit, so
    ''' numbers from other years or in other shapes are ignored and the sequence restarts in a new
    ''' year. E.g. if the highest match is the year plus 0041, Mid from character 5 gives 0041,
    ''' which becomes 42 and is returned as the year plus 0042.
    ''' </summary>
    Function MakeSeiriNo1(ByRef sTableName As String, ByRef sKoshuNo As String, ByRef sKojiNo As String) As String
        Dim iLastSeiri1Key As String
        Dim iNewSeiri1Key As String
        Dim rs As DAO.Recordset
        Dim sSQL As String
        Dim comb As String

        Dim sNengetu As String
        Dim sSeiri1Knrk As String


        sNengetu = VB6.Format(Today, "yyyy")

        sSQL = "SELECT Max(整理番号１)"
        sSQL = sSQL & " FROM " & sTableName
        sSQL = sSQL & " WHERE 工種番号 = '" & Replace(sKoshuNo, "'", "''") & "'"
        sSQL = sSQL & " AND 工事番号 = '" & Replace(sKojiNo, "'", "''") & "'"
        sSQL = sSQL & " AND 整理番号１ LIKE '" & sNengetu & "####'"

        rs = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' Max over no matching rows yields a single Null value, which starts the sequence at 1.
        If IsDBNull(rs.Fields(0).Value) Then
            iNewSeiri1Key = CStr(1)
        Else

            sSeiri1Knrk = Mid(rs.Fields(0).Value, 5)
            iNewSeiri1Key = CStr(CShort(sSeiri1Knrk) + 1)
        End If
        rs.Close()
        iLastSeiri1Key = sNengetu & VB6.Format((iNewSeiri1Key), "0000")
        MakeSeiriNo1 = iLastSeiri1Key

    End Function
    ''' <summary>
    ''' Reads the file under its own FreeFile number, so it does not collide with file number 1
    ''' while that number is held open. Field 1 of a DT row is compared with sSisetuName before the
    ''' key check. Any error, including a short line whose key positions are out of range, returns
    ''' 0.
    ''' </summary>
    Function Get_ChushutuSisetuCount(ByRef sSisetuName As String) As Integer
        '関数名:Get_ChushutuSisetuCount(
        '機能:施設名を取得してその個数を返す
        '起動元:Get_ChushutuSisetu

        Dim f As Integer
        Dim sBuf As String
        Dim sLines() As String
        Dim rec As Integer

        On Error GoTo Err_ChushutuSisetuCount

        f = FreeFile()
        Call FileOpen(f, gKsjFilePath, OpenMode.Input)

        rec = 0
        Do While EOF(f) = False

            sBuf = LineInput(f)
            sBuf = ConvStr(Replace(sBuf, """", ""))
            sLines = Split(sBuf, ",")

            If sLines(0) = "DT" AndAlso sLines(1) = sSisetuName Then
                '↑施設名が一致した場合
                '２行目の名称が一致した場合、今度は整理番号が一致するか調べる      ２行目以降の時だけ実行

                If sLines(giKeyPos1) = gMichiKey(glSisetuCnt).Rosen And _
                   sLines(giKeyPos2) = gMichiKey(glSisetuCnt).GenkyuC And _
                   sLines(giKeyPos3) = gMichiKey(glSisetuCnt).SeiriNo1 Then
                    rec = rec + 1
                End If
            End If
            ' Once matches have been counted, the next DM line ends their block, so only the first
            ' block with matches is counted.
            If rec > 0 And sLines(0) = "DM" Then
                Exit Do
            End If
        Loop

        Call FileClose(f)

        Get_ChushutuSisetuCount = rec

        Exit Function

Err_ChushutuSisetuCount:
        Get_ChushutuSisetuCount = 0
        Call FileClose(f)
        Exit Function

    End Function

End Module
