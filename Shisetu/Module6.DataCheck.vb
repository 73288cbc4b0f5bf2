' Runs the data check over the entries listed in gstrSisetu. ChkDataCheck walks the entries and
' looks up each entry's DB table and its parent, child or grandchild level in the hyo table. It
' then reads the matching records from gSisetuDB and hands each record to ChkDataCheckKousyu.
' ChkDataCheckKousyu validates the input columns listed in komoku for that table through ChkData,
' writes findings to Error.csv and counts them in gtypeDataChk at gintHyoIdx, which ChkDataCheck
' must set before each call. Errors inside ChkDataCheckKousyu are raised again after cleanup, so
' ChkDataCheck returns 2. AddCheckResult groups messages by book and sheet in gCheckResult.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Scripting
Imports DAO
Partial Module Module6

    ''' <summary>
    ''' gCheckResultにチェック結果を追加します。
    ''' Module内で使用されます。このモジュール内でのみ使用してください。
    ''' </summary>
    ''' <param name="BookName">台帳名</param>
    ''' <param name="SheetName">シート名</param>
    ''' <param name="CheckMsg">チェック結果</param>
    ''' <remarks>gCheckResultがNothingであれば何も行いません</remarks>
    Private Sub AddCheckResult(
                     ByVal BookName As String,
                     ByVal SheetName As String,
                     ByVal CheckMsg As String)
        If Not IsNothing(gCheckResult) Then
            '現在の台帳名（SheetNameで衝突回避）一覧からgCheckResultのIndexを検索する
            Dim wkCheckResultItem As CheckResultItem = New CheckResultItem
            ' -1 means no entry exists yet for this book and sheet pair, and both branches below
            ' test it.
            Dim wkKeyIdx As Integer = -1
            For wkIdx As Integer = 0 To gCheckResult.Count - 1
                ' Both names must match, so the same book with a different sheet gets its own
                ' entry.
                If (BookName = gCheckResult(wkIdx).BookName) And (SheetName = gCheckResult(wkIdx).SheetName) Then
                    '確認した
                    wkCheckResultItem = gCheckResult(wkIdx)
                    wkKeyIdx = wkIdx
                    Exit For
                End If
            Next
            If wkKeyIdx = -1 Then
                '存在しない台帳名を指定されている場合
                wkCheckResultItem = New CheckResultItem
                ' A new entry starts with an empty list, so the Add below always has a list to add
                ' to.
                wkCheckResultItem.CheckMsg = New List(Of String)
                wkCheckResultItem.BookName = BookName
                wkCheckResultItem.SheetName = SheetName
            End If
            'メッセージの追加＆格納
            wkCheckResultItem.CheckMsg.Add(CheckMsg)
            If wkKeyIdx = -1 Then

                ' Only unmatched pairs are appended, so this method never adds a second entry for
                ' a pair that is already present.
                gCheckResult.Add(wkCheckResultItem)
            Else
                gCheckResult(wkKeyIdx) = wkCheckResultItem
            End If

        End If
    End Sub

    '****************************************************************************************************
    '機能      : データチェックメイン処理
    '
    '引数      : blnChkErr  今回新規にエラーを検出したらTrue
    '                       afterが0のときのみ有効になる
    '                       始まった時点でFalseであること
    '
    '
    '返り値    : 0=エラーなし 1=エラーあり 2=エラー発生
    '
    '機能説明  :
    '
    '備考      :
    '****************************************************************************************************
    Function ChkDataCheck(ByRef blnChkErr As Boolean) As Short

        Dim i As Integer
        Dim j As Integer
        Dim fs As New FileSystemObjectClass   'FileSystemObjectオブジェクト
        Dim rcd_Koshu As DAO.Recordset
        Dim rcd_Sisetu As DAO.Recordset     '//Sisetu.mdb
        Dim strSql As String            'SQL文
        Dim strKoushuNo As String       '工種番号
        Dim strHizukeHyouNo As String   '日付表名
        Dim strKoushuKb As String       '工事区分Ｃ
        Dim strSeiriNo(3) As String     '整理番号（１から３）
        Dim strKoushuName As String     '工種名
        Dim intOyaFlg As Integer        '親子孫関係フラグ -1

        'エラーメッセージ表示
        On Error GoTo err

        '帳票テーブルに定義されている表すべてに対して行う
        For i = 0 To UBound(gstrSisetu)

            ' There is one entry per record, and the query below reads every record of the entry's
            ' key, so an entry repeating the key before it has been checked already.
            If i > 0 AndAlso gintKoshuCnt(i) = gintKoshuCnt(i - 1) AndAlso gstrHuzuNo(i) = gstrHuzuNo(i - 1) AndAlso gstrSeiriNo1(i) = gstrSeiriNo1(i - 1) Then Continue For

            'INDEX
            gintHyoIdx = gintKoshuCnt(i) - 1

            '附図対応番号
            strHizukeHyouNo = gstrHuzuNo(i)
            '整理番号１
            strSeiriNo(1) = gstrSeiriNo1(i)

            '該当工種の親子孫関係フラグの使用するデータをもつＤＢ表を取得
            'Sql文の設定
            strSql = " SELECT [工種番号], [ＤＢ表名], [親子孫関係フラグ], [親ＤＢ表名], [子ＤＢ表名] "
            strSql = strSql & " FROM [hyo] "
            ' Single quotes are doubled so a value containing ' stays inside the Jet string
            ' literal. Every filter value in this file is escaped the same way.
            strSql = strSql & " WHERE [表番号] = '" & Replace(gtypeDataChk(gintHyoIdx).HyoNo, "'", "''") & "' "
            ' Only the first row is read. If no row matches, reading Fields at EOF raises an
            ' error, and control goes to err, which returns 2.
            rcd_Koshu = gprDB.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)
            strKoushuNo = ConvStr(rcd_Koshu.Fields("工種番号").Value)
            Dim strTable As String = ConvStr(rcd_Koshu.Fields("ＤＢ表名").Value)
            ' The stored flag 1, 2 or 3 becomes 0 (parent), 1 (child) or 2 (grandchild). For
            ' example, stored 3 becomes 2, so 子ＤＢ表名 is taken and the grandchild list is searched.
            intOyaFlg = CInt(rcd_Koshu.Fields("親子孫関係フラグ").Value) - 1
            '整理番号を採用したDB表名を取得
            If intOyaFlg = 1 Then
                ' A child passes its parent table's name to pGetKoHyoTable, and a grandchild
                ' passes the child table's name to pGetMagoHyoTable.
                strKoushuName = ConvStr(rcd_Koshu.Fields("親ＤＢ表名").Value)
            ElseIf intOyaFlg = 2 Then
                strKoushuName = ConvStr(rcd_Koshu.Fields("子ＤＢ表名").Value)
            Else
                strKoushuName = ""
            End If
            rcd_Koshu.Close()
            ' Cleared here so the err handler does not close it a second time.
            rcd_Koshu = Nothing

            'もし親だったら
            If intOyaFlg = 0 Then
                'DB表名のインデックスを求める
                For j = 0 To giOyaTableSu - 1
                    ' j ends at the matching index, or equals the table count if no name matches.
                    ' That j is passed to ChkDataCheckKousyu as intTbl.
                    If gsOyaTableName(j) = strTable Then Exit For
                Next
                'もし子だったら
            ElseIf intOyaFlg = 1 Then
                'DB表名のインデックスを求める
                Call pGetKoHyoTable(gprDB, strKoushuName, strKoushuNo)
                For j = 0 To giKoTableSu - 1
                    If gsKoTableName(j) = strTable Then Exit For
                Next
                'もし孫だったら
            ElseIf intOyaFlg = 2 Then
                'DB表名のインデックスを求める
                Call pGetMagoHyoTable(gprDB, strKoushuName, strKoushuNo)
                For j = 0 To giMagoTableSu - 1
                    If gsMagoTableName(j) = strTable Then Exit For
                Next
            End If

            'Sql文の設定
            strSql = "SELECT [工事区分Ｃ], [整理番号１], [整理番号２], [整理番号３] FROM [" & strTable & "] "
            strSql = strSql & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
            strSql = strSql & " AND [工種番号]='" & Replace(strKoushuNo, "'", "''") & "'"
            ' A blank or space-only number is matched with IS NULL, because comparing NULL with ''
            ' never matches in SQL.
            If RTrim(strHizukeHyouNo) <> "" Then
                strSql = strSql & " AND [附図対応番号] = '" & Replace(strHizukeHyouNo, "'", "''") & "' "
            Else
                strSql = strSql & " AND [附図対応番号] IS NULL "
            End If
            ' Rows are not narrowed by 整理番号２ or 整理番号３ here. Each row supplies its own numbers to
            ' the per-record check.
            strSql = strSql & " AND [整理番号１]='" & Replace(strSeiriNo(1), "'", "''") & "'"

            '設備版DBのテーブルをオープンする
            rcd_Sisetu = gSisetuDB.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)

            ' Each record is checked on its own. Records whose 工事区分Ｃ is "3" are skipped but still
            ' advance the progress bar.
            While Not rcd_Sisetu.EOF

                '工事区分取得
                strKoushuKb = ConvStr(IIf(IsDBNull(rcd_Sisetu.Fields("工事区分Ｃ").Value), "", ConvStr(rcd_Sisetu.Fields("工事区分Ｃ").Value)))

                'もし、親子孫フラグが親だったら
                '(要求事項（８）による仕様変更)
                If strKoushuKb <> "3" Then

                    '整理番号取得
                    If intOyaFlg = 1 Or intOyaFlg = 2 Then
                        '親でも子でもない場合
                        strSeiriNo(2) = ConvStr(rcd_Sisetu.Fields("整理番号２").Value)
                    End If
                    ' strSeiriNo(2) and (3) are refreshed only for the levels that use them.
                    ' ChkDataCheckKousyu adds them to its filter only for those same levels, so
                    ' values left over from an earlier entry are not used.
                    If intOyaFlg = 2 Then
                        '親でも子でもない場合
                        strSeiriNo(3) = ConvStr(rcd_Sisetu.Fields("整理番号３").Value)
                    End If

                    'データチェック
                    '一台台帳、路線台帳も同じ関数でいける。２行め亜知らすは空白でいい
                    Call ChkDataCheckKousyu(j, strHizukeHyouNo, strSeiriNo, intOyaFlg, True)

                End If

                rcd_Sisetu.MoveNext()

                'ステータスバー
                With frmPrgsDlg
                    ' The bar moves Maximum / UBound per record, clamped at Maximum. For example,
                    ' Maximum 100 and UBound 4 give steps of 25, so from 80 the bar goes to 100.
                    ' With UBound 0 the Double division yields infinity, so the first record fills
                    ' the bar.
                    If .progDispTime.Value + (.progDispTime.Maximum / CDbl(UBound(gstrSisetu))) > .progDispTime.Maximum Then
                        .progDispTime.Value = .progDispTime.Maximum
                    Else
                        ' Int truncates the step to a whole number; for example, 100 / 3 gives 33.
                        .progDispTime.Value = .progDispTime.Value + CInt(VB.Int(CDbl(.progDispTime.Maximum / CDbl(UBound(gstrSisetu)))))
                    End If
                    ' Repaints the dialog while the loop is still running.
                    .Refresh()
                End With

            End While

            While Not rcd_Sisetu.EOF
                'ステータスバー
                With frmPrgsDlg
                    If .progDispTime.Value + (.progDispTime.Maximum / CDbl(UBound(gstrSisetu))) > .progDispTime.Maximum Then
                        .progDispTime.Value = .progDispTime.Maximum
                    Else
                        .progDispTime.Value = .progDispTime.Value + CInt(VB.Int(CDbl(.progDispTime.Maximum / CDbl(UBound(gstrSisetu)))))
                    End If
                    .Refresh()
                End With

                rcd_Sisetu.MoveNext()

            End While

            ' Closed for each entry before the next entry's recordset is assigned to the variable.
            rcd_Sisetu.Close()
            rcd_Sisetu = Nothing

        Next

        'Error.csvに書込み有でかつエラー検出時は１
        If gintErrCsvFlg = 1 And blnChkErr = True Then
            ' Returns 1 only when ChkDataCheckKousyu has started Error.csv (gintErrCsvFlg = 1) and
            ' the caller passed True; blnChkErr itself is not changed here.
            ChkDataCheck = 1
        Else
            ChkDataCheck = 0
        End If

        ' Keeps the normal path out of the error handler.
        Exit Function
err:
        ' Any runtime error, including one raised again from ChkDataCheckKousyu, ends the whole
        ' check with 2. Entries after the failing one are not checked.
        ChkDataCheck = 2
        ' Recordsets already closed were set to Nothing, so only the one open at the moment of
        ' failure is closed.
        If Not rcd_Koshu Is Nothing Then
            rcd_Koshu.Close()
            rcd_Koshu = Nothing
        End If
        If Not rcd_Sisetu Is Nothing Then
            rcd_Sisetu.Close()
            rcd_Sisetu = Nothing
        End If
        Exit Function

    End Function

    '****************************************************************************************************
    '
    '機能      : KoshuNoから工種テーブルの項目を取得し、baseテーブル内較する
    '
    '引数      : intTbl      -(In)   共通のINDEX
    '            strHuzu     -(In)   附図対応番号
    '            strSeiri    -(In)   整理番号
    '            intOya      -(In)   親子孫
    '*******************************************************************************
    Private Sub ChkDataCheckKousyu(ByRef intTbl As Integer, ByRef strHuzu As String, ByRef strSeiri() As String, ByRef intOya As Integer, ByRef bChkErr As Boolean)

        Dim intFigures As Integer       '桁数（小数）
        Dim intLeng As Integer          '桁数（全体）
        Dim strType As String           'タイプ
        Dim strKomoku As String         '項目名
        Dim errData As Integer          '0:正常 0以外:エラー
        Dim rsSisetu As DAO.Recordset   '//設備DB
        Dim rsKomoku As DAO.Recordset   '//設備DB
        Dim rsCode As DAO.Recordset     '//設備DB
        Dim strSql As String            'SQL分
        Dim strHyo As String            'CHAR表名（４文字）
        Dim strKou As String            'CHAR工種番号（４文字）
        Dim strCodeNum As String        'コード変換表Ｎｏ
        Dim strCodeName As String       'コード変換表名
        Dim i As Short
        Dim strKey(5) As String         '項目名
        Dim strItem As String           '項目名
        Dim lngErrNo As Integer = 0
        Dim strErrSrc As String = ""
        Dim strErrDesc As String = ""

        ' The handler saves the error and resumes at the cleanup label, so every recordset is
        ' closed before the error goes back to the caller.
        On Error GoTo errKousyu

        '親
        If intOya = 0 Then
            ' Only the first four characters are used, as the 表番号 and 工種番号 keys; intTbl is the
            ' index ChkDataCheck found in the list for this level.
            strHyo = Mid(gsOyaTableName(intTbl), 1, 4)
            strKou = Mid(gsOyaKousyuName(intTbl), 1, 4)
            '子
        ElseIf intOya = 1 Then
            strHyo = Mid(gsKoTableName(intTbl), 1, 4)
            strKou = Mid(gsKoKousyuName(intTbl), 1, 4)
            '孫
        ElseIf intOya = 2 Then
            strHyo = Mid(gsMagoTableName(intTbl), 1, 4)
            strKou = Mid(gsMagoKousyuName(intTbl), 1, 4)
        End If

        '該当表をキーにKomokuテーブルからデータ読込み
        '入力対象有無フラグ＜＞"0"かつ＜＞"2"を抽出
        strSql = " SELECT [ＤＢ表名], [ＤＢ項目名], [コード変換表ＮＯ], [項目実際タイプ] "
        strSql = strSql & " , [項目実際桁数（全体）], [項目実際桁数（小数）] "
        strSql = strSql & " FROM [komoku] "
        strSql = strSql & " WHERE [表番号] = '" & Replace(strHyo, "'", "''") & "' "
        ' Columns flagged 0 or 2 are left out. 表示順 fixes the order in which columns are checked,
        ' and so the order of Error.csv lines.
        strSql = strSql & " AND [入力対象有無フラグ] NOT IN ('0', '2') "
        strSql = strSql & " ORDER BY [表示順] "
        rsKomoku = gprDB.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)

        '該当レコードがなかった場合（ありえないけど）
        If rsKomoku.EOF = True Then
            ' With no columns to check, the method goes straight to cleanup and writes nothing.
            GoTo ChkDataCheckKousyuNext
        End If

        'テーブル名を保存
        Dim strTable As String = ConvStr(rsKomoku.Fields("ＤＢ表名").Value)

        '設備DB
        strSql = " SELECT * "
        strSql = strSql & " FROM [" & strTable & " ] "
        strSql = strSql & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
        strSql = strSql & " AND [工種番号] = '" & Replace(strKou, "'", "''") & "' "
        'もし、附図対応番号にデータがつまっていれば
        If RTrim(strHuzu) <> "" Then
            strSql = strSql & " AND [附図対応番号] = '" & Replace(strHuzu, "'", "''") & "' "
            'もし、附図対応番号がNULLなら
        Else
            strSql = strSql & " AND [附図対応番号] IS NULL "
        End If
        strSql = strSql & " AND [整理番号１] = '" & Replace(strSeiri(1), "'", "''") & "' "
        ' The filter narrows by level. A parent matches on 整理番号１, a child also on 整理番号２, and a
        ' grandchild also on 整理番号３.
        If intOya = 1 Or intOya = 2 Then
            strSql = strSql & " AND [整理番号２] = '" & Replace(strSeiri(2), "'", "''") & "' "
        End If
        If intOya = 2 Then
            strSql = strSql & " AND [整理番号３] = '" & Replace(strSeiri(3), "'", "''") & "' "
        End If

        rsSisetu = gSisetuDB.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)
        'もし、該当レコードがなかったら
        If rsSisetu.EOF = True Then
            ' No matching record means nothing is checked or logged.
            GoTo ChkDataCheckKousyuNext
        End If

        'コード変換
        '該当レコード数だけLoop
        Do Until rsKomoku.EOF

            'ＤＢ項目名取得
            strKomoku = ConvStr(rsKomoku.Fields("ＤＢ項目名").Value)

            '項目実際タイプ、桁数（全体）、桁数（小数）取得
            strType = ConvStr(rsKomoku.Fields("項目実際タイプ").Value)
            ' Each column below is read from the current, first matching rsSisetu row; rsSisetu is
            ' not advanced in this loop.
            intLeng = rsKomoku.Fields("項目実際桁数（全体）").Value
            ' A missing decimal count is treated as 0.
            intFigures = IIf(IsDBNull(rsKomoku.Fields("項目実際桁数（小数）").Value), 0, rsKomoku.Fields("項目実際桁数（小数）").Value)

            'コード変換表ＮＯ、コード変換表名取得
            strCodeNum = ConvStr(IIf(IsDBNull(rsKomoku.Fields("コード変換表ＮＯ").Value), "", ConvStr(rsKomoku.Fields("コード変換表ＮＯ").Value)))
            strCodeName = ""


            '読込んだコードを取得
            Dim strTemp2 As String
            ' A NULL column value is passed to ChkData as an empty string.
            If IsDBNull(rsSisetu.Fields(strKomoku).Value) Then
                strTemp2 = ""
            Else
                strTemp2 = ConvStr(rsSisetu.Fields(strKomoku).Value)
            End If


            '２１．１．２７　1.1.6.5
            '１．コード変換表Ｎｏを元に、コード変換表からコード内容を取得
            '実ＤＢから読み込んだコードと該当の項目のコード変換表ＮＯをキーに、コード変換表テーブルからデータを読み、コード内容を取得
            'Ｆ）正常　実ＤＢコードとコード内容を取得する
            'Ｆ）異常　処理を無効とする

            'もし変換ＮＯがNullじゃなかったら
            If strCodeNum <> "" Then

                'SQL文設定
                strSql = " SELECT [コード内容] "
                strSql = strSql & " FROM [CODE] "
                strSql = strSql & " WHERE [コード変換表ＮＯ] = '" & Replace(strCodeNum, "'", "''") & "' "
                strSql = strSql & " AND [コード] = '" & Replace(strTemp2, "'", "''") & "' "

                ' The lookup is keyed on the conversion table number and the raw value. If no row
                ' matches, strCodeName stays "" and that empty name goes to ChkData.
                rsCode = gprDB.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)
                '該当データを読み込めたら
                If rsCode.EOF = False Then
                    '名称を読み込み
                    If IsDBNull(rsCode.Fields("コード内容").Value) Then
                        strCodeName = ""
                    Else
                        strCodeName = ConvStr(rsCode.Fields("コード内容").Value)
                    End If
                Else
                    strCodeName = ""
                End If

                rsCode.Close()
                ' Set to Nothing so cleanup does not close it again.
                rsCode = Nothing

            End If

            'データチェック
            If bChkErr = True Then

                ' The key columns are the same for every column checked; they identify the record
                ' in the log.
                strKey(1) = "路線"
                strKey(2) = "現旧区分Ｃ"
                strKey(3) = "整理番号１"
                strKey(4) = "整理番号２"
                strKey(5) = "整理番号３"

                '管理情報の設定
                strItem = "???"
                'キー項目を管理情報にする
                For i = 1 To 5
                    ' For example, 路線 "A", 現旧区分Ｃ "1", 整理番号１ "001", the other two NULL and 工事区分Ｃ 2
                    ' give "???A1?001C". The extra "?" is inserted only before 整理番号１.
                    If Not IsDBNull(rsSisetu.Fields(strKey(i)).Value) Then
                        '?見えない文字が途中に入るため、CSVから台帳へ取込みが失敗する養子対応
                        If strKey(i) = "整理番号１" Then
                            strItem = strItem & "?"
                        End If
                        strItem = strItem & ConvStr(rsSisetu.Fields(strKey(i)).Value)
                    End If
                Next i


                ' Values other than 1, 2 and 3 add no suffix.
                Select Case CInt(rsSisetu.Fields("工事区分Ｃ").Value)
                    Case 1
                        strItem = strItem & "S"
                    Case 2
                        strItem = strItem & "C"
                    Case 3
                        strItem = strItem & "D"
                End Select

                ' errData packs its findings as decimal digits, which the InStr tests below read
                ' one by one.
                errData = ChkData(True, strTemp2, strType, intLeng, intFigures, strCodeNum, strCodeName)
                If errData <> 0 Then
                    ' Writes the dated header line once, on the first finding, and sets both
                    ' flags. The check is skipped when the only finding is 未入力 on 工事区分Ｃ, which is
                    ' also never logged.
                    If gintErrCsvFlg = 0 And Not (errData = 1 And strKomoku = "工事区分Ｃ") Then
                        Call OutErrLog("Error.csv", VB6.Format(CStr(Today), "yyyy/mm/dd"))
                        gintErrWriteFlg = 1
                        gintErrCsvFlg = 1
                    End If

                    'ログファイル書込み
                    If InStr(errData, "1") <> 0 And Not (strKomoku = "工事区分Ｃ") Then
                        Call OutErrLog("Error.csv", strTable & ",'" & strItem & "',未入力エラー," & strKomoku)
                        ' The counters go to gtypeDataChk(gintHyoIdx), the global index
                        ' ChkDataCheck set for the current entry.
                        gtypeDataChk(gintHyoIdx).NullFlg = gtypeDataChk(gintHyoIdx).NullFlg + 1
                    End If

                    If InStr(errData, "2") <> 0 Then
                        Call OutErrLog("Error.csv", strTable & ",'" & strItem & "',オフコードエラー," & strKomoku)
                        gtypeDataChk(gintHyoIdx).CodeFlg = gtypeDataChk(gintHyoIdx).CodeFlg + 1
                    End If

                    If InStr(errData, "3") <> 0 Then
                        Call OutErrLog("Error.csv", strTable & ",'" & strItem & "',桁数エラー," & strKomoku)
                        gtypeDataChk(gintHyoIdx).SizeFlg = gtypeDataChk(gintHyoIdx).SizeFlg + 1
                    End If

                    If InStr(errData, "4") <> 0 Then
                        Call OutErrLog("Error.csv", strTable & ",'" & strItem & "',タイプエラー," & strKomoku)
                        gtypeDataChk(gintHyoIdx).TypeFlg = gtypeDataChk(gintHyoIdx).TypeFlg + 1
                    End If

                End If

            End If

            ' Advances to the next column definition.
            rsKomoku.MoveNext()

        Loop

ChkDataCheckKousyuNext:
        ' Turned off so that failures while closing, and the raise below, go to the caller instead
        ' of looping back into errKousyu.
        On Error GoTo 0

        If Not rsKomoku Is Nothing Then
            rsKomoku.Close()
            rsKomoku = Nothing
        End If

        If Not rsSisetu Is Nothing Then
            rsSisetu.Close()
            rsSisetu = Nothing
        End If

        ' rsCode is normally closed inside the loop. It is still set here only when an error
        ' struck between its open and its close.
        If Not rsCode Is Nothing Then
            rsCode.Close()
            rsCode = Nothing
        End If

        If lngErrNo <> 0 Then
            ' Raises the saved error again after cleanup, so ChkDataCheck's handler returns 2.
            Err.Raise(lngErrNo, strErrSrc, strErrDesc)
        End If
        Exit Sub

errKousyu:
        ' Saved before Resume, because Resume clears Err.
        lngErrNo = Err.Number
        strErrSrc = Err.Source
        strErrDesc = Err.Description
        Resume ChkDataCheckKousyuNext

    End Sub

End Module
