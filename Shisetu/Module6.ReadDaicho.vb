' Imports a set of road-ledger workbooks into the DAO database through Excel automation, and holds
' helpers that delete or renumber records by work number, round up, compute a check digit and set
' form captions. ReadDaicho opens each workbook and checks its sheets with ChkSheet. It then
' writes the parent header, then each child table, then each grandchild table through
' UpdateDaicho. Each file runs in its own transaction nested inside one outer transaction. The
' child and grandchild lists are globals that pGetKoHyoTable and pGetMagoHyoTable refill. Each
' must be called before looping over giKoTableSu or giMagoTableSu, so ReadDaicho, DeleteKizonDB
' and UpdateKizonDB all follow the same parent, child, grandchild order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Module Module6

    ''' <summary>
    ''' strFileName holds bare file names that are resolved against gstrDaichoFilePath. The first
    ''' four characters of each name select the parent kind. The error log is emptied at the start
    ''' and opened for the user when any file reports a problem.
    ''' </summary>
    Public Sub ReadDaicho(ByRef strFileName() As String)

        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlSh As Microsoft.Office.Interop.Excel.Sheets = Nothing
        Dim xlsheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Dim i As Integer
        Dim pWS As DAO.Workspace
        Dim strFilePass As New Scripting.FileSystemObject
        '2007.06.27 エラー時の回避 ----------------------------------------
        Dim sChkSheetMsg As String
        Dim ExcelFileCnt As Integer
        Dim bCntExit As Boolean
        '2007.06.27 エラー時の回避 ----------------------------------------
        Dim bChkSts As Boolean = False
        Dim j As Integer
        ' Outcome code read by the Catch block. 0 means no problem. 1 means keep what was read but
        ' report errors. 2 means roll back everything.
        Dim runcount As Integer = 0
        ' True while the current file's inner transaction is open, so that it is committed or
        ' rolled back exactly once, either at the end of the file or in the Catch block.
        Dim bFileTrans As Boolean = False
        ' Set only when the user chooses "No". Any other exception makes the Catch block force
        ' runcount to 2.
        Dim bUserCommit As Boolean = False
        ' Set once a parent header write succeeds. When runcount is 0, it chooses between the
        ' success message and the "nothing was read" message.
        Dim bReadSts As Boolean = False
        Dim mlpWnd As Integer
        Dim sTmpMsg As String
        Dim iRet As Integer

        Try
            Dim sChkDaichoSts As Boolean

            runcount = 0
            gintErrWriteFlg = 0

            Plng保存FLG = 0

            ' Opening for Output creates or truncates the log, so OutErrLog entries from earlier
            ' runs are discarded.
            FileOpen(1, gstrDaichoFilePath & "\Err_log.txt", OpenMode.Output)
            FileClose(1)

            pWS = DAODBEngine_definst.Workspaces.Item(0)
            ' One transaction spans all files. It is committed after the loop, or committed or
            ' rolled back in the Catch according to runcount. Each file has its own inside it,
            ' rolled back when that file is skipped or fails.
            pWS.BeginTrans()

            ' The loop below runs from 1, so each file is strFileName(n - 1) and its key slot is
            ' gtypeDaichoKey(n - 1).
            ExcelFileCnt = strFileName.Length

            frmDaichouIn.pnlProgressbar1.Visible = True
            frmDaichouIn.progressbar1.Maximum = ExcelFileCnt
            frmDaichouIn.Txt台帳入出力.Text = "台帳読込中です..."

            'Excel起動
            xlApp = New Excel.Application

            'Excel2007から追加
            xlApp.EnableEvents = False
            ' With alerts off, SaveAs over an existing _Err_ file and later closes do not stop on
            ' a prompt.
            xlApp.DisplayAlerts = False
            xlApp.ScreenUpdating = False

            'Excel2007関連I/Fオブジェクト取得
            xlBooks = xlApp.Workbooks

            For n As Integer = 1 To ExcelFileCnt
                frmDaichouIn.progressbar1.Value = n
                frmDaichouIn.Refresh()
                gblnOutErrFlg = False '初期化
                gstrFile = strFileName(n - 1) 'エラーログの時の使用
                Dim inputfile As String = gstrDaichoFilePath & "\" & gstrFile
                Dim outputfile As String = gstrDaichoFilePath & "\_Err_" & strFileName(n - 1)
                xlBook = xlBooks.Open(inputfile)
                xlSh = xlBook.Worksheets
                '処理区分設定
                '2007.06.27 エラー時の回避 ----------------------------------------
                sChkSheetMsg = ""
                bCntExit = False
                ' Nested inside the outer transaction, so one file's writes can be rolled back
                ' without losing files already committed into the outer one.
                pWS.BeginTrans()
                bFileTrans = True

                ' On a match, i keeps the matching index and is reused below as the parent table
                ' index for UpdateDaicho and the numbering calls.
                For i = 0 To giOyaTableSu - 1
                    If Mid(strFileName(n - 1), 1, 4) = gsOyaKousyuName(i) Then
                        giOyaPos = i
                        Exit For
                    End If
                Next
                'ファイル名から親施設テーブル名を覚える
                '2007.06.27 エラー時の回避 ----------------------------------------
                sChkSheetMsg = ChkSheet(xlSh, xlSh.Count)
                ' Sheets are unprotected before writing and protected again after the file is
                ' processed. Each sheet reference is released right after use.
                For Each xlsheet In xlSh
                    xlsheet.Unprotect("<SHEET_PASSWORD>")
                    ReleaseCOMObject(xlsheet)
                Next

                If (sChkSheetMsg = "") Then
                    ' The last argument selects the level: 0 for the parent header, 1 for a child
                    ' table and 2 for a grandchild table. Only a successful header write leads on
                    ' to the child and grandchild writes.
                    sChkDaichoSts = UpdateDaicho(xlSh, i, n - 1, 0)

                    If sChkDaichoSts = True Then '道路台帳ヘッダへの書込み成功なら
                        bReadSts = True

                        ' Refills gsKoTableName and giKoTableSu for this parent, so it has to run
                        ' before the child loop.
                        Call pGetKoHyoTable(gprDB, gsOyaTableName(i), gsOyaKousyuName(i))
                        For j = 0 To giKoTableSu - 1
                            '道路台帳データへの書込み
                            sChkDaichoSts = UpdateDaicho(xlSh, j, n - 1, 1)
                            giKoPos = j
                            ' Refills the grandchild list for child j before the inner loop reads
                            ' giMagoTableSu.
                            Call pGetMagoHyoTable(gprDB, gsKoTableName(j), gsKoKousyuName(j))
                            For k As Integer = 0 To giMagoTableSu - 1
                                '道路台帳データへの書込み
                                sChkDaichoSts = UpdateDaicho(xlSh, k, n - 1, 2)
                            Next
                        Next

                        ' gblnOutErrFlg is reset at the start of each file, so this reflects only
                        ' the current workbook. A copy is saved with an _Err_ prefix, and a failed
                        ' save is ignored so the user is still asked.
                        If gblnOutErrFlg Then
                            runcount = 1
                            Try
                                'Excel2007から追加
                                xlApp.DisplayAlerts = False
                                xlBook.SaveAs(outputfile)
                            Catch ex As Exception

                            End Try
                            ' Yes rolls back this file only and goes on. No throws so the Catch
                            ' block commits the earlier files (runcount 1 with bUserCommit).
                            ' Cancel throws with runcount 2, so every file is rolled back.
                            Select Case MsgBox("読み込んだ台帳に桁数エラーが発生しました。詳しくはERR_LOGを参照してください。" & vbLf & _
                                               "処理を続けますか？" & vbLf & vbLf & _
                                               "この『" & gstrFile & "』を読み飛ばし、処理を続ける場合は「はい」、" & vbLf & _
                                               "直前までの読み込み結果を登録する場合は「いいえ」、" & vbLf & _
                                               "全ての読み込みを取り消す場合は「キャンセル」をクリックしてください。", _
                                               vbYesNoCancel + vbExclamation + vbDefaultButton1)
                                Case MsgBoxResult.Yes
                                    runcount = 1
                                    pWS.Rollback()
                                    bFileTrans = False
                                Case MsgBoxResult.No
                                    runcount = 1
                                    bUserCommit = True
                                    Throw New Exception
                                Case MsgBoxResult.Cancel
                                    runcount = 2
                                    Throw New Exception
                            End Select
                        End If
                        ' False after a "Yes" rollback, so a skipped file gets no new numbers.
                        If bFileTrans Then
                            '新しい整理番号を付番
                            If miEntryFlg = 1 Or miEntryFlg = 3 Then
                                gtypeDaichoKey(n - 1).SeiriNo1 = MakeSeiriNo1(gsOyaTableName(i), gsOyaKousyuName(i), gsKojiArray(1))
                                gtypeDaichoKey(n - 1).SeiriNo1 = CStr(CInt(gtypeDaichoKey(n - 1).SeiriNo1) - 1)
                            End If
                            ' A True return is treated as a failure. The import is cancelled as a
                            ' whole, and bChkSts keeps the generic error dialog from showing.
                            gblnOutErrFlg = SetNewSeiriNo(n - 1, i)
                            If gblnOutErrFlg Then
                                runcount = 2
                                bChkSts = True
                                Throw New Exception
                            End If
                        End If

                    End If
                Else
                    ' No data has been written for this file yet. On "Yes" its still-open inner
                    ' transaction is committed empty below, and runcount 1 routes the run to the
                    ' error summary.
                    OutErrLog("Err_log.txt", "道路台帳の『" & gstrFile & "』には『" & sChkSheetMsg & "』シートが存在しませんでした。")
                    gintErrWriteFlg = 1
                    Select Case MsgBox("道路台帳の『" & gstrFile & "』には『" & sChkSheetMsg & "』シートが存在しませんでした。" & vbLf & _
                                       "処理を続けますか？" & vbLf & vbLf & _
                                       "この『" & gstrFile & "』を読み飛ばし、処理を続ける場合は「はい」、" & vbLf & _
                                       "直前までの読み込み結果を登録する場合は「いいえ」、" & vbLf & _
                                       "全ての読み込みを取り消す場合は「キャンセル」をクリックしてください。", _
                                        vbYesNoCancel + vbExclamation + vbDefaultButton1)
                        Case MsgBoxResult.Yes
                            runcount = 1
                        Case MsgBoxResult.No
                            runcount = 1
                            bUserCommit = True
                            Throw New Exception
                        Case MsgBoxResult.Cancel
                            runcount = 2
                            Throw New Exception
                    End Select
                End If
                '2007.06.27 エラー時の回避 ----------------------------------------

                If bFileTrans Then
                    ' Merges this file's writes into the outer transaction. Nothing becomes
                    ' permanent until the outer commit.
                    pWS.CommitTrans()
                    bFileTrans = False
                End If
                ' Sheets are protected again in memory only. Close(False) discards unsaved
                ' changes, so the workbook on disk keeps its content apart from any _Err_ copy
                ' saved above.
                For Each xlsheet In xlSh
                    xlsheet.Protect("<SHEET_PASSWORD>")
                    ReleaseCOMObject(xlsheet)
                Next

                ReleaseCOMObject(xlSh)
                xlBook.Close(False)
                ReleaseCOMObject(xlBook)

            Next
            ReleaseCOMObject(xlBooks)

            xlApp.Quit()
            ReleaseCOMObject(xlApp)
            ' Reached only when no exception was thrown. runcount can still be 1 if files were
            ' skipped with "Yes".
            pWS.CommitTrans() 'トランザクションをコミット

            frmDaichouIn.pnlProgressbar1.Visible = False

            '2007.06.27 エラー時の回避 ----------------------------------------
            If runcount = 0 Then
                If bReadSts = True Then
                    MsgBox("台帳の読み込みは正常に終了しました。", vbInformation)
                Else
                    MsgBox("台帳は読み込まれせんでした｡" & vbCr & "（データは修正されていません）", vbInformation)
                End If
            Else
                MsgBox("台帳の読み込みは終了しましたが、エラーが発生しております。" & _
                       "詳しくはERR_LOGを参照してください。", vbInformation)
                If strFilePass.FileExists(gstrDaichoFilePath & "\Err_log.txt") = True Then
                    mlpWnd = frmDaichouIn.Handle.ToInt32
                    sTmpMsg = "Open"
                    iRet = ShellExecuteA(mlpWnd, sTmpMsg, gstrDaichoFilePath & "\Err_log.txt", "", "", 1)
                End If
            End If
        Catch ex As Exception
            ' bChkSts is set only by the numbering failure, which already routes to a full
            ' rollback. In that case the generic error dialog is skipped.
            If Not bChkSts Then
                If ex.Message.Length > 0 Then
                    MsgBox("台帳読込でエラーが発生しました。(Module6:ReadDaicho() " & ex.Message, MsgBoxStyle.Critical, "道路台帳読込")
                End If
            End If

            ' The open inner transaction is closed first, so the outer commit or rollback below
            ' acts only on files already merged. For example, a Cancel during file 3 rolls back
            ' file 3 here and files 1 and 2 at the outer rollback.
            If bFileTrans Then
                pWS.Rollback()
                bFileTrans = False
            End If
            ' Any exception other than the user's "No", including unexpected Excel or database
            ' errors, leads to a full rollback.
            If Not bUserCommit Then
                runcount = 2
            End If

            If runcount = 1 Then
                pWS.CommitTrans()
                MsgBox("台帳の読み込みは終了しましたが、エラーが発生しております。詳しくはERR_LOGを参照してください。", vbInformation)
                If strFilePass.FileExists(gstrDaichoFilePath & "\Err_log.txt") = True Then
                    mlpWnd = frmDaichouIn.Handle.ToInt32
                    sTmpMsg = "Open"
                    iRet = ShellExecuteA(mlpWnd, sTmpMsg, gstrDaichoFilePath & "\Err_log.txt", "", "", 1)
                End If
            ElseIf runcount = 2 Then
                pWS.Rollback()
                MsgBox("読み込んだ台帳のデータはすべて取り消されました。詳しくはERR_LOGを参照してください。", vbInformation)
                If strFilePass.FileExists(gstrDaichoFilePath & "\Err_log.txt") = True Then
                    mlpWnd = frmDaichouIn.Handle.ToInt32
                    sTmpMsg = "Open"
                    iRet = ShellExecuteA(mlpWnd, sTmpMsg, gstrDaichoFilePath & "\Err_log.txt", "", "", 1)
                End If
            End If
            ' After any exception, DIALOG.xls and CODE.xls are copied from the install's
            ' TDAICHOU\CODE folder into the ledger folder, overwriting copies there.
            FileCopy(gsPath & "\TDAICHOU\CODE\DIALOG.xls", gstrDaichoFilePath & "\DIALOG.xls")
            FileCopy(gsPath & "\TDAICHOU\CODE\CODE.xls", gstrDaichoFilePath & "\CODE.xls")
            pWS = Nothing
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Finally
            ' Runs on success and failure alike, quitting Excel and releasing any interop objects
            ' still referenced.
            If Not xlBook Is Nothing Then
                xlBook.Close()
            End If
            ReleaseCOMObject(xlsheet)
            ReleaseCOMObject(xlSh)
            ReleaseCOMObject(xlBooks)
            ReleaseCOMObject(xlBook)
            If Not xlApp Is Nothing Then
                xlApp.Quit()
            End If
            ReleaseCOMObject(xlApp)
        End Try
    End Sub
    Public Sub ScreenChange(ByRef fFormObj As System.Windows.Forms.Form)
        With fFormObj
            Select Case fFormObj.Name
                Case "frmShisetuSet", "frmShisetuSet2"
                    If gblnDaichouFlg Then
                        If giOyaKoFlg = 0 Then
                        End If
                    Else
                        If fFormObj.Name = "frmShisetuSet" Then
                        End If
                    End If
                    If giOyaKoFlg = 0 And Not fFormObj.Name = "frmShisetuSet" Then
                    End If
                Case Else
            End Select
        End With
    End Sub

    '「結果マスタ」と「工事マスタ」とデータ画面（子・孫施設）にあるデータを
    '削除する関数
    Public Sub DeleteKizonDB(ByVal sKoji As String)
        ' Deletes every row carrying work number sKoji from all parent, child and grandchild
        ' tables. Nothing happens if the history database cannot be opened. Single quotes are
        ' doubled, so A'1 becomes A''1 inside the literal.
        If Not pHistoryOpenDB() Then
            Exit Sub
        End If

        Dim sKojiSql As String = Replace(sKoji, "'", "''")

        For i As Integer = 0 To giOyaTableSu - 1
            Dim SQL As String = "DELETE * FROM [" & gsOyaTableName(i) & "]" & _
                                " WHERE [工事番号] = '" & sKojiSql & "'"
            Call gHistoryDB.Execute(SQL)

            ' The child list is reloaded for each parent and the grandchild list for each child,
            ' because the global lists hold only one parent's or one child's tables at a time.
            Call pGetKoHyoTable(gprDB, gsOyaTableName(i), gsOyaKousyuName(i))
            For j As Integer = 0 To giKoTableSu - 1
                SQL = "DELETE * FROM [" & gsKoTableName(j) & "]" & _
                        " WHERE [工事番号] = '" & sKojiSql & "'"
                Call gHistoryDB.Execute(SQL)
                Call pGetMagoHyoTable(gprDB, gsKoTableName(j), gsKoKousyuName(j))
                For k As Integer = 0 To giMagoTableSu - 1
                    SQL = "DELETE * FROM [" & gsMagoTableName(k) & "]" & _
                            " WHERE [工事番号] = '" & sKojiSql & "'"
                    Call gHistoryDB.Execute(SQL)
                Next
            Next

        Next

        Call pHistoryCloseDB()
    End Sub

    '「結果マスタ」と「工事マスタ」のデータ作成の際、
    '登録のキーとなる工事番号を更新する関数
    Public Sub UpdateKizonDB(ByRef sKoji As String)
        ' Rewrites the work number from gsKojiArray(1) to sKoji in every matching row of the
        ' parent, child and grandchild tables. Rows are edited one at a time through dynaset
        ' recordsets, and each recordset is closed before the next table is opened.
        Dim RSet As DAO.Recordset
        Dim SQL As String
        Dim ChildRS As DAO.Recordset
        Dim ChildSQL As String
        Dim GrandChildRS As DAO.Recordset
        Dim GrandChildSQL As String

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Not pHistoryOpenDB() Then
            Exit Sub
        End If

        For i As Integer = 0 To giOyaTableSu - 1
            SQL = "SELECT * FROM [" & gsOyaTableName(i) & "]" & _
                  " WHERE [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "'"
            RSet = gHistoryDB.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            With RSet
                While Not .EOF
                    .Edit()
                    .Fields("工事番号").Value = sKoji
                    .Update()

                    .MoveNext()
                End While
                .Close()
            End With

            Call pGetKoHyoTable(gprDB, gsOyaTableName(i), gsOyaKousyuName(i))
            For j As Integer = 0 To giKoTableSu - 1
                ChildSQL = "SELECT * FROM " & gsKoTableName(j)
                ChildSQL = ChildSQL + " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                ChildRS = gHistoryDB.OpenRecordset(ChildSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

                With ChildRS
                    While Not .EOF
                        .Edit()
                        .Fields("工事番号").Value = sKoji
                        .Update()
                        .MoveNext()
                    End While
                    .Close()
                End With

                Call pGetMagoHyoTable(gprDB, gsKoTableName(j), gsKoKousyuName(j))
                For k As Integer = 0 To giMagoTableSu - 1
                    GrandChildSQL = "SELECT * FROM " & gsMagoTableName(k)
                    GrandChildSQL = GrandChildSQL + " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    GrandChildRS = gHistoryDB.OpenRecordset(GrandChildSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

                    With GrandChildRS
                        While Not .EOF
                            .Edit()
                            .Fields("工事番号").Value = sKoji

                            .Update()

                            .MoveNext()
                        End While
                        .Close()
                    End With
                Next
            Next
        Next

        Call pHistoryCloseDB()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rounds away from zero at iDigits decimal places. For 1.231 with 2 digits, 123.1 leaves a
    ''' fraction of 0.1 and gives 1.24. For -1.231, the fraction is -0.1 and the result is (-123 -
    ''' 1) / 100 = -1.24. For 2.5 with 1 digit, the fraction is 0, so 2.5 is returned unchanged.
    ''' </summary>
    Public Function ToRoundUp(ByVal dValue As Double, ByVal iDigits As Short) As Double

        Dim dCoef As Double
        Dim dValueDigited As Double

        dCoef = 10 ^ iDigits

        ' 小数点以下の桁数を求める数を指定された桁数分、10の倍数で増加させる
        dValueDigited = dValue * dCoef - Fix(dValue * dCoef)

        If dValueDigited > 0 Then
            ' 整数部を１増加
            ToRoundUp = (Int(dValue * dCoef) + 1) / dCoef
        ElseIf dValueDigited < 0 Then
            ' 増加させるが、負数の場合の繰り上げは、１減少させる
            ToRoundUp = (Fix(dValue * dCoef) - 1) / dCoef
        Else
            ToRoundUp = dValue
        End If

    End Function

    ''' <summary>
    ''' Check digit for a five-digit numeric code. The result is -9 when the length is not 5 or a
    ''' character is not 0-9, since the default is set before any early exit. The digits are
    ''' weighted 6, 5, 4, 3, 2 and the sum is taken mod 11. A remainder of 0 or 10 gives 1, a
    ''' remainder of 1 gives 0, and any other remainder k gives 11 - k. For "12345", 6 + 10 + 12 +
    ''' 12 + 10 = 50, 50 mod 11 is 6, and the result is 5.
    ''' </summary>
    Function ParityCalc(ByRef pCode As String) As Integer
        Dim i As Short
        ' Indexes 1 to 5 hold the digits. Index 0 is unused.
        Dim iCheck(5) As Integer
        Dim CalValue As Integer
        Dim j As Integer
        Dim k As Integer
        ParityCalc = -9

        If Len(pCode) <> 5 Then
        Else
            i = 1
            Do
                j = Asc(Mid(pCode, i, 1))
                If j < Asc("0") Or j > Asc("9") Then
                    Exit Function
                End If
                iCheck(i) = CInt(Mid(pCode, i, 1))
                i = i + 1
            Loop Until i > 5
            CalValue = 0
            CalValue = 6 * iCheck(1)
            CalValue = CalValue + 5 * iCheck(2)
            CalValue = CalValue + 4 * iCheck(3)
            CalValue = CalValue + 3 * iCheck(4)
            CalValue = CalValue + 2 * iCheck(5)
            k = CalValue Mod 11
            Select Case k
                Case 0
                    j = 1
                Case 1
                    j = 0
                Case 10
                    j = 1
                Case Else
                    j = 11 - k
            End Select
            ParityCalc = j
        End If
    End Function
    ''' <summary>
    ''' When a system title is set, it replaces the D_SYSTEMTITLE placeholder in the form caption,
    ''' and the result goes through ConvStr. Otherwise the global is set to the default title and
    ''' the caption is left as it is. When iSubTitleFlg is set, two spaces and gstrSubTitle are
    ''' appended to the caption.
    ''' </summary>
    Public Sub TitleBer(ByVal ownerform As System.Windows.Forms.Form, Optional ByVal iSubTitleFlg As Boolean = False)
        If Trim(gstrSystemTitle) <> "" Then
            ownerform.Text = ConvStr(Replace(ownerform.Text, D_SYSTEMTITLE, gstrSystemTitle))
        Else
            gstrSystemTitle = D_SYSTEMTITLE
        End If
        If iSubTitleFlg Then
            ownerform.Text = ownerform.Text & "  " & gstrSubTitle
        End If
    End Sub

End Module
