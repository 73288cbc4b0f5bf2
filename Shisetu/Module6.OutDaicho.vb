' Builds one Excel ledger workbook per entry of gstrSisetu from DAO data, plus helpers for quoting
' SQL text, writing an error log and opening or closing the history database. OutDaicho drives the
' flow: for each entry it finds the matching parent kind, reads the parent row, opens the template
' named in EXCELDAICHOU, fills the header ranges, and has Makesheet_Daicho write the parent, child
' and grandchild sheets. Then it deletes leftover template sheets, protects every sheet and saves
' under gstrDaichoFilePath. One Excel instance serves every entry and is quit in the Finally
' block. pHistoryOpenDB and pHistoryCloseDB share the global gHistoryDB and are meant to be called
' as a pair.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module6


    '********************************************************************************
    'Module Name    : Module6
    '
    'Function Name  : BoolType OutDaicho
    '
    'Parameter      : args(  0) blnChkErr IN     BoolType   エラーチェックフラグ
    '
    'Return Value   : 成功:TRUE, 失敗:FALSE
    '
    'Function       : OutDaicho Module
    '
    'Update History : 1999.nn.nn
    '                 2000.01.18 KENSAKUSENYOU アクセス予定設定
    '                 2000.01.29 テンプレートのファイル名不正対応
    '                 2003.10.28 日付をシステム日付に変更
    '                            DIALOG.XLS,CODE.XLSの更新対応
    '********************************************************************************
    '---<2013/1/8>
    Public Function OutDaicho(ByRef blnChkErr As Boolean, Optional ByRef bInChkEdit As Boolean = False) As Boolean
        ' KoCnt walks the entries of gstrSisetu; child tables use the separate KoCnt2 counter
        ' below.
        Dim KoCnt As Integer
        Dim OyaCnt2 As Integer
        Dim siSerialCnt As Integer
        Dim siCurCnt As Integer
        Dim strSQL As String
        Dim strFullPath As String
        Dim strOutPath As String
        Dim buf() As String
        Dim HuzuNo As String
        Dim Ko As DAO.Recordset
        Dim Oya As DAO.Recordset
        Dim Magochk As DAO.Recordset
        Dim siRecCnt As Integer
        Dim strOldSisetu As String
        Dim Main_Renamed As DAO.Recordset '---<2013/1/8>
        Dim aryOyaIndex() As Integer '---<2013/1/8>
        Dim m_XlAppExcel2 As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim b_XlBooks2 As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim b_XlBook2 As Microsoft.Office.Interop.Excel.Workbook
        Dim xlBook_New2 As Microsoft.Office.Interop.Excel.Workbook
        Dim xlSheets_New2 As Microsoft.Office.Interop.Excel.Sheets
        Dim xlSheet_New2 As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlRange_New2 As Microsoft.Office.Interop.Excel.Range

        b_XlBook2 = Nothing
        xlBook_New2 = Nothing
        xlSheets_New2 = Nothing
        xlSheet_New2 = Nothing
        xlRange_New2 = Nothing
        ' buf(1), buf(2) and buf(3) carry the 整理番号１/２/３ keys of the current parent, child and
        ' grandchild into each Makesheet_Daicho call; index 0 is not set in this method.
        ReDim buf(3)

        Try

            ' Returning here leaves the result False and sends no workbook, though the Finally
            ' block still runs with every Excel object still Nothing.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\TDAICHOU") = False Then
                MsgBox("TDAICHOUフォルダがありません。")
                Exit Function
            End If

            ' A zero-length list skips the loop, so the success message appears and no workbook is
            ' made.
            siRecCnt = gstrSisetu.Length
            strOldSisetu = ""
            OyaCnt2 = 0

            frmDaichouOut.pnlProgressbar1.Visible = True
            'プログレスバーで処理経過を表示する
            frmDaichouOut.progressbar1.Maximum = siRecCnt
            frmDaichouOut.Txt台帳入出力.Text = "台帳出力中です..." '2003.11.11 プログレス表示を追加している

            'Application作成
            m_XlAppExcel2 = New Microsoft.Office.Interop.Excel.Application
            b_XlBooks2 = m_XlAppExcel2.Workbooks()
            m_XlAppExcel2.EnableEvents = False
            m_XlAppExcel2.DisplayAlerts = False
            m_XlAppExcel2.ScreenUpdating = False

            For KoCnt = 0 To siRecCnt - 1

                frmDaichouOut.progressbar1.Value = KoCnt + 1
                ' The search starts at the last match instead of at 0, so entries must come in the
                ' same order as gsOyaKousyu. For example, if entry 0 matched index 2, entry 1 is
                ' compared only from index 2 onward.
                For OyaCnt2 = OyaCnt2 To giOyaTableSu - 1

                    If gsOyaKousyu(OyaCnt2) = gstrSisetu(KoCnt) Then
                        '一致したならば、終了
                        Exit For
                    End If

                Next OyaCnt2

                '区切り文字が代わったとき、シリアル番号を初期化する。
                If gstrSisetu(KoCnt) = strOldSisetu Then
                    '設置時の表に対する子供のレコードなので、Nextできない。
                    siSerialCnt = siSerialCnt + 1

                Else

                    ' Consecutive equal entries get a running count: three in a row give 1, 2, 3,
                    ' and a new kind resets it to 1.
                    strOldSisetu = gstrSisetu(KoCnt)
                    siSerialCnt = 1

                End If

                ' Cleared for each entry; the child and grandchild loops below stop as soon as
                ' this flag is nonzero.
                miSheetErrFlg = 0 '---<2013/1/8>

                ' A blank 附図対応番号 makes every query below filter with IS NULL instead of an
                ' equality test.
                HuzuNo = gstrHuzuNo(KoCnt) '---<2013/1/8>
                buf(1) = gstrSeiriNo1(KoCnt)

                '2000.01.18 KENSAKUSENYOU アクセス予定設定
                strSQL = "SELECT [工種番号] FROM [" & gsOyaTableName(OyaCnt2) & "] "
                ' Values pass through SqlQuote, but the bracketed table name is inserted as it
                ' stands.
                strSQL = strSQL & " WHERE [工事番号]='" & SqlQuote(gsKojiArray(1)) & "'"
                strSQL = strSQL & " AND [工種番号]='" & SqlQuote(gsOyaKousyuName(OyaCnt2)) & "'"
                '---<2013/1/8>
                If RTrim(HuzuNo) <> "" Then
                    strSQL = strSQL + " AND [附図対応番号] = '" + SqlQuote(HuzuNo) + "' "
                Else
                    strSQL = strSQL + " AND [附図対応番号] IS NULL "
                End If
                strSQL = strSQL & " AND [整理番号１]='" & SqlQuote(buf(1)) & "'"
                ' Only the first matching parent row is used. With no match, this entry gets no
                ' workbook, yet the progress dialog still advances.
                Oya = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                If Oya.EOF = False Then

                    'ユーザ設定情報関連ファイル選択
                    strSQL = " SELECT MAX([台帳ファイル名]) FROM [EXCELDAICHOU] "
                    ' MAX with GROUP BY yields one template file name per table number, and rows
                    ' whose sheet name is empty are left out.
                    strSQL = strSQL + " WHERE [表番号] = '" & SqlQuote(gsOyaKousyuName(OyaCnt2)) & "' "
                    strSQL = strSQL + " AND [台帳シート名] <> '' "
                    strSQL = strSQL + " GROUP BY [表番号] "

                    Main_Renamed = gprDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    strFullPath = My.Application.Info.DirectoryPath + "\TDAICHOU\" + ConvStr(Main_Renamed.Fields(0).Value)
                    ' A missing template ends the whole run rather than skipping this entry;
                    ' Finally then closes Excel.
                    If System.IO.File.Exists(strFullPath) = False Then
                        MsgBox("テンプレートファイル " + ConvStr(Main_Renamed.Fields(0).Value) + " がありません。")
                        Oya.Close()
                        Oya = Nothing
                        Main_Renamed.Close()
                        Main_Renamed = Nothing
                        MsgBox("道路台帳の出力に失敗しました。", MsgBoxStyle.Critical, "道路台帳出力")
                        OutDaicho = False
                        Exit Function
                    End If

                    '表示ファイル作成 2003-10-18
                    gstrFile = Mid(ConvStr(Main_Renamed.Fields(0).Value), 1, InStrRev(ConvStr(Main_Renamed.Fields(0).Value), ".") - 1) & buf(1) & ".XLS"
                    ' "?" cannot appear in a Windows file name, so it is replaced by "_".
                    gstrFile = ConvStr(Replace(gstrFile, "?", "_", , , CompareMethod.Text))

                    ' Adds a separator only when the configured folder lacks a trailing backslash.
                    If Right(gstrDaichoFilePath, 1) <> "\" Then
                        '作成先パスが末端に\なし"
                        strOutPath = gstrDaichoFilePath & "\" & gstrFile
                    Else
                        strOutPath = gstrDaichoFilePath & gstrFile
                    End If

                    Main_Renamed.Close()
                    Main_Renamed = Nothing

                    'Excelオープン
                    b_XlBook2 = b_XlBooks2.Open(strFullPath)
                    xlSheets_New2 = b_XlBook2.Worksheets()


                    ' Every sheet is unprotected so the header cells and Makesheet_Daicho can
                    ' write; all are protected again after generation.
                    For Each xlSheet_New2 In xlSheets_New2
                        xlSheet_New2.Unprotect("<SHEET_PASSWORD>")
                        ReleaseCOMObject(xlSheet_New2)
                    Next

                    ' The header goes into named ranges on the first sheet; gsKojiArray elements
                    ' 0, 4, 5 and 6 fill it, while element 1 is the key used in every query.
                    xlSheet_New2 = xlSheets_New2.Item(1)
                    '工事名　2003-10-18 工事名をちゃんと取得するよう変更
                    xlRange_New2 = xlSheet_New2.Range("工事名")
                    xlRange_New2.Value = gsKojiArray(0)
                    ReleaseCOMObject(xlRange_New2)
                    xlRange_New2 = xlSheet_New2.Range("業者名")
                    xlRange_New2.Value = gsKojiArray(4)
                    ReleaseCOMObject(xlRange_New2)
                    xlRange_New2 = xlSheet_New2.Range("責任者")
                    xlRange_New2.Value = gsKojiArray(5)
                    ReleaseCOMObject(xlRange_New2)
                    xlRange_New2 = xlSheet_New2.Range("ＴＥＬ")
                    xlRange_New2.Value = gsKojiArray(6)
                    ReleaseCOMObject(xlRange_New2)
                    xlRange_New2 = xlSheet_New2.Range("日付")
                    ' System date, with month and day left unpadded by the "m" and "d" format
                    ' codes.
                    xlRange_New2.Value = VB6.Format(Today, "yyyy/m/d")
                    ReleaseCOMObject(xlRange_New2)
                    xlRange_New2 = xlSheet_New2.Range("バージョン")
                    xlRange_New2.Value = "Ver. " & gAppVer
                    ReleaseCOMObject(xlRange_New2)
                    ReleaseCOMObject(xlSheet_New2)

                    ' The level argument is 0 for the parent, 1 for a child and 2 for a
                    ' grandchild; the parent always uses index 1.
                    Makesheet_Daicho(xlSheets_New2, OyaCnt2, HuzuNo, buf, 1, 0, blnChkErr, m_XlAppExcel2.Version, bInChkEdit)
                    ' The child loop below reads giKoTableSu, gsKoTableName and gsKoKousyuName
                    ' right after this call for the current parent table.
                    pGetKoHyoTable(gprDB, gsOyaTableName(OyaCnt2), gsOyaKousyuName(OyaCnt2))

                    For KoCnt2 As Integer = 0 To giKoTableSu - 1

                        strSQL = "SELECT [整理番号２] FROM [" & gsKoTableName(KoCnt2) & "] "
                        strSQL = strSQL & " WHERE [工事番号]='" & SqlQuote(gsKojiArray(1)) & "'"
                        strSQL = strSQL & " AND [工種番号]='" & SqlQuote(gsKoKousyuName(KoCnt2)) & "'"
                        '---<2013/1/8>
                        If RTrim(HuzuNo) <> "" Then
                            strSQL = strSQL + " AND [附図対応番号] = '" + SqlQuote(HuzuNo) + "' "
                        Else
                            strSQL = strSQL + " AND [附図対応番号] IS NULL "
                        End If
                        strSQL = strSQL & " AND [整理番号１]='" & SqlQuote(buf(1)) & "'"
                        strSQL = strSQL + " ORDER BY [整理番号２] "

                        Ko = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                        ' Children of each child table are numbered from 1 in 整理番号２ order.
                        siCurCnt = 1 'カレント数用
                        pGetMagoHyoTable(gprDB, gsKoTableName(KoCnt2), gsKoKousyuName(KoCnt2))

                        ' ReDim gives one counter per grandchild table, with one slot spare. The
                        ' counters start at 1 and are not reset per child row, so numbering runs
                        ' on across all children of this child table. For example, two children
                        ' with 2 and 3 grandchildren in table 0 get 1, 2 and then 3, 4, 5.
                        ReDim aryOyaIndex(giMagoTableSu)

                        For MagoCnt2 As Integer = 0 To giMagoTableSu - 1
                            aryOyaIndex(MagoCnt2) = 1
                        Next

                        While Ko.EOF = False And miSheetErrFlg = 0 '---<2013/1/8>
                            buf(2) = ConvStr(Ko.Fields("整理番号２").Value)
                            Makesheet_Daicho(xlSheets_New2, KoCnt2, HuzuNo, buf, siCurCnt, 1, blnChkErr, m_XlAppExcel2.Version, bInChkEdit)

                            '---<2013/1/8>
                            For MagoCnt2 As Integer = 0 To giMagoTableSu - 1
                                strSQL = "SELECT [整理番号３] FROM [" & gsMagoTableName(MagoCnt2) & "] "
                                strSQL = strSQL & " WHERE [工事番号]='" & SqlQuote(gsKojiArray(1)) & "'"
                                strSQL = strSQL & " AND [工種番号]='" & SqlQuote(gsMagoKousyuName(MagoCnt2)) & "'"

                                If RTrim(HuzuNo) <> "" Then
                                    strSQL = strSQL + " AND [附図対応番号] = '" + SqlQuote(HuzuNo) + "' "
                                Else
                                    strSQL = strSQL + " AND [附図対応番号] IS NULL "
                                End If
                                strSQL = strSQL & " AND [整理番号１]='" & SqlQuote(buf(1)) & "'"
                                ' Grandchildren are tied to the current child through its 整理番号２ in
                                ' buf(2), as well as through the parent key.
                                strSQL = strSQL & " AND [整理番号２]='" & SqlQuote(buf(2)) & "'"
                                strSQL = strSQL + " ORDER BY [整理番号３] "
                                Magochk = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                While Magochk.EOF = False And miSheetErrFlg = 0
                                    buf(3) = ConvStr(Magochk.Fields("整理番号３").Value)
                                    Makesheet_Daicho(xlSheets_New2, MagoCnt2, HuzuNo, buf, aryOyaIndex(MagoCnt2), 2, blnChkErr, m_XlAppExcel2.Version, bInChkEdit)
                                    Magochk.MoveNext()
                                    aryOyaIndex(MagoCnt2) = aryOyaIndex(MagoCnt2) + 1
                                End While
                                Magochk.Close()

                                Magochk = Nothing
                            Next

                            Ko.MoveNext()
                            siCurCnt = siCurCnt + 1
                        End While
                        Ko.Close()

                        Ko = Nothing

                    Next

                    ' Leading sheets whose names contain " (1)" are deleted one at a time. Item(1)
                    ' is read again after each delete because the collection shifts, and the loop
                    ' stops at the first sheet without that marker.
                    xlSheet_New2 = xlSheets_New2.Item(1)
                    Do While InStr(xlSheet_New2.Name, " (1)") <> 0
                        xlSheet_New2.Delete()
                        ReleaseCOMObject(xlSheet_New2)
                        xlSheet_New2 = xlSheets_New2.Item(1)
                    Loop
                    ReleaseCOMObject(xlSheet_New2)

                    ' Runs while every sheet is still unprotected, just before protection is
                    ' restored.
                    Call SetNotInput(xlSheets_New2)

                    'シートのプロテクト設定
                    For Each xlSheet_New2 In xlSheets_New2
                        xlSheet_New2.Protect("<SHEET_PASSWORD>")
                        ReleaseCOMObject(xlSheet_New2)
                    Next
                    xlSheet_New2 = xlSheets_New2.Item(1)
                    xlSheet_New2.Select()
                    'セレクト状態にしないと常にシート1のA1がアクティブにならない不具合があるため対応
                    xlRange_New2 = xlSheet_New2.Range("A1")
                    xlRange_New2.Select()
                    ReleaseCOMObject(xlRange_New2)

                    ReleaseCOMObject(xlSheet_New2)

                    '別名保存（ファイル作成）
                    b_XlBook2.SaveAs(strOutPath)

                    '終了処理
                    b_XlBook2.Close()


                    m_XlAppExcel2.ScreenUpdating = True

                    ' The parent recordset is moved only once, which confirms that one parent row
                    ' yields one workbook.
                    Oya.MoveNext()
                End If

                Oya.Close()
                Oya = Nothing

                'プログレスバーの表示Upd 2003-11-17
                If blnChkErr = True Then
                    With frmPrgsDlg
                        ' Each entry advances the bar by Maximum/siRecCnt, rounded down, and the
                        ' value is clamped at Maximum. For example, with Maximum 100 and 3 entries
                        ' the bar goes 33, 66, 99.
                        If .progDispTime.Value + (.progDispTime.Maximum / siRecCnt) > .progDispTime.Maximum Then
                            .progDispTime.Value = .progDispTime.Maximum
                        Else
                            .progDispTime.Value = .progDispTime.Value + Int(.progDispTime.Maximum / siRecCnt)
                        End If
                        .Refresh()
                    End With
                End If

                ' Each entry's sheet and workbook references are released before the next template
                ' is opened in the same Excel instance.
                ReleaseCOMObject(xlSheet_New2)
                ReleaseCOMObject(xlSheets_New2)
                ReleaseCOMObject(b_XlBook2)
            Next KoCnt

            '---<2013/1/19>
            If gintErrWriteFlg = 1 And blnChkErr = True Then
                ' When errors are being checked and one was logged, the result is False, and the
                ' success message and code-file copies are skipped.
                OutDaicho = False
                Exit Function
            End If
            MsgBox("道路台帳の出力が正常に終了しました。", MsgBoxStyle.Information, "道路台帳出力")

            '2002-11-20 DIALOG.XLS,CODE.XLS追加(2002-4-5現場確認資料
            'Upd Start 2003-10-28
            Try
                ' A failed copy is ignored, so a missing helper workbook does not change the True
                ' result. The source is under gsPath, not under the application folder checked
                ' above.
                FileCopy(gsPath & "\TDAICHOU\CODE\DIALOG.xls", gstrDaichoFilePath & "\DIALOG.xls")
            Catch ex As Exception
            End Try
            Try
                FileCopy(gsPath & "\TDAICHOU\CODE\CODE.xls", gstrDaichoFilePath & "\CODE.xls")
            Catch ex As Exception
            End Try
            'Upd End 2003-10-28
            OutDaicho = True
            Exit Function

        Catch ex As Exception
            ' Any unexpected error anywhere in the run is reported with its message, and the
            ' result is False.
            MsgBox("台帳出力でエラーが発生しました。(Module6:OutDaicho " & ex.Message & ")", MsgBoxStyle.Critical)
            OutDaicho = False
            Exit Function

        Finally
            ' COMオブジェクトの開放
            If b_XlBook2 IsNot Nothing Then b_XlBook2.Close(False)
            ' The Finally block runs on every exit, including the early Exit Function paths, so
            ' the Excel process is quit and released each time.
            ReleaseCOMObject(xlSheet_New2)
            ReleaseCOMObject(xlSheets_New2)
            ReleaseCOMObject(b_XlBooks2)
            ReleaseCOMObject(b_XlBook2)
            If m_XlAppExcel2 IsNot Nothing Then m_XlAppExcel2.Quit()
            ReleaseCOMObject(m_XlAppExcel2) : m_XlAppExcel2 = Nothing
        End Try

    End Function

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlQuote(ByVal strValue As String) As String
        ' Doubles each single quote so the value stays inside a quoted SQL literal: a'b becomes
        ' a''b.
        Return Replace(strValue, "'", "''")
    End Function

    'クラス、口の登録時のエラーログ出力 2003-11-11
    '('********************************************************************************
    '('関 数 名     : OutErrLog
    '('機能         : 処理クラス、エラーログ出力
    '('               　
    '('引数         : strFileName    ログファイル名
    '('             ：  strErr        エラーメッセージ
    '('戻 り 値     : なし
    '('********************************************************************************
    '---<2013/1/8>
    Private Sub OutErrLog(ByRef strFileName As String, ByRef strErr As String)
        Dim strFullPath As String

        ' The file goes to the ledger output folder. When gintErrWriteFlg is 0 the file is
        ' truncated, otherwise the line is appended; this routine never changes the flag, so the
        ' caller must set it after the first write.
        strFullPath = gstrDaichoFilePath & "\" & strFileName
        If gintErrWriteFlg = 0 Then
            ' Uses the fixed file number 1, so no other file may be open under that number during
            ' the call.
            FileOpen(1, strFullPath, OpenMode.Output)
        Else
            FileOpen(1, strFullPath, OpenMode.Append)
        End If
        PrintLine(1, strErr)
        FileClose(1)

    End Sub

    '--------------------------------------------------------------------------------
    '　機能：既存データ履歴データベースをオープンする
    '　引数：なし
    '　戻値：True  - 成功，False - 失敗
    '--------------------------------------------------------------------------------
    '---<2013/1/8>
    Function pHistoryOpenDB() As Boolean

        Try
            'データベースオープン
            gHistoryDB = DAODBEngine_definst.OpenDatabase(gHistoryDBName)

            pHistoryOpenDB = True

        Catch ex As Exception

            ' On failure gHistoryDB keeps its earlier value, and the result is False.
            MsgBox("既存データ履歴DBが開けません(" & ex.Message & ")", MsgBoxStyle.Critical)
            pHistoryOpenDB = False

        End Try

    End Function


    '--------------------------------------------------------------------------------
    '　機能：既存データ履歴データベースをクローズする
    '　引数：なし
    '　戻値：True  - 成功，False - 失敗
    '--------------------------------------------------------------------------------
    '---<2013/1/8>
    Function pHistoryCloseDB() As Boolean

        Try
            'データベースクローズ
            gHistoryDB.Close()

            pHistoryCloseDB = True

            Exit Function

        Catch ex As Exception

            pHistoryCloseDB = False
            Exit Function

        Finally
            ' gHistoryDB is cleared even when Close fails, so a second close call finds Nothing,
            ' is caught, and returns False.
            gHistoryDB = Nothing
        End Try

    End Function

End Module
