' Loads a set of Excel ledger workbooks into a DataGridView, one row per workbook. For each file,
' the EXCELDAICHOU rows for its parent kind give the cell address of each database item. Values
' with a code table are looked up in CODE. GetDaicho then trims the grid row count and
' gstrDaichoFileName so that both match only the files actually read. GetOyaSisetu fills
' gstrSisetu, gstrHuzuNo and gstrSeiriNo1 as parallel arrays, one index per record, from every
' parent table for gsKojiArray(1). GetZumenTbl stores in gstrZumenTbl the first child table of the
' chosen parent whose name contains 図面類.
Imports DAO
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module6
    '----------------------------------------------
    '   モジュールレベル変数定義
    '----------------------------------------------

    '機能：台帳読込処理
    '
    '引数：grid1    :データグリッドビュー名
    '
    '戻値：True     :台帳読込成功
    '       False    :台帳読込失敗
    '
    '備考：
    Public Function GetDaicho(ByRef grid1 As DataGridView) As Boolean
        Dim wTemp() As String                       '台帳ファイル名称一時配列
        Dim s所在地自 As String                      '所在地自
        Dim s工事区分 As String                      '工事区分Ｃ
        Dim s現旧区分 As String                      '現旧区分Ｃ
        Dim j As Integer
        Dim i As Integer
        Dim j1 As Integer
        Dim intMaxCellCount As Integer
        Dim nowRow As Short
        Dim intOyaPos As Integer
        Dim intSaiSu As Integer = 0                 '再帰数
        Dim kButton As MsgBoxResult
        Dim rs As Recordset
        Dim rs1 As Recordset
        Dim sTable As String
        Dim sSql As String
        Dim sDBItem As String
        Dim str_Renamed As String
        ' Row r holds up to three item names that fill grid column r+2, and index 0 of each
        ' dimension is unused; e.g. row 4 matches 名称, 所在地 or 所在地自, and the value goes to column 6.
        Dim daityo(8 - 1, 4 - 1) As String
        Dim sTemp As String
        Dim objXls As Microsoft.Office.Interop.Excel.Application 'Excel.Application
        Dim objWorkbooks As Microsoft.Office.Interop.Excel.Workbooks ' Excel.Workbooks
        Dim objWorkbook As Microsoft.Office.Interop.Excel.Workbook 'Excel.Workbook
        Dim objBook As Microsoft.Office.Interop.Excel.Workbook 'Excel.Workbook

        Dim objWorksheets As Microsoft.Office.Interop.Excel.Sheets ' Excel.Sheets
        Dim objSheets As Microsoft.Office.Interop.Excel.Worksheet 'Excel.Worksheet
        Dim ObjRange As Microsoft.Office.Interop.Excel.Range ' Excel.Range

        objWorkbook = Nothing
        objBook = Nothing
        objWorksheets = Nothing
        objSheets = Nothing
        ObjRange = Nothing

        daityo(1, 1) = "路線"
        daityo(2, 1) = "百米標自"
        daityo(2, 2) = "百米標"
        daityo(3, 1) = "距離自"
        daityo(3, 2) = "距離"
        daityo(4, 1) = "名称"
        daityo(4, 2) = "所在地"
        daityo(4, 3) = "所在地自"
        daityo(5, 1) = "工事区分Ｃ"
        daityo(6, 1) = "現旧区分Ｃ"
        daityo(7, 1) = "整理番号１"

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


            ' The length counts the unused index 0, so the grid starts with one row too many and
            ' is cut back after the loop.
            intMaxCellCount = gstrDaichoFileName.Length
            grid1.RowCount = intMaxCellCount
            grid1.ColumnCount = 12
            frmDaichouOut.pnlProgressbar1.Visible = True
            frmDaichouOut.progressbar1.Maximum = intMaxCellCount - 1
            frmDaichouOut.Txt台帳入出力.Text = "台帳一覧表示中です..."

            Dim objXlsClass As New Microsoft.Office.Interop.Excel.Application
            objXls = objXlsClass
            objXls.Visible = False
            objXls.DisplayAlerts = False
            objWorkbooks = objXls.Workbooks

            ' Index 0 of gstrDaichoFileName is never read; files start at 1, which is why the
            ' progress maximum and the final row count subtract 1.
            For j1 = 1 To intMaxCellCount - 1
                frmDaichouOut.progressbar1.Value = j1

                ' With giOyaPos at -1 the parent is found from the first four characters of each
                ' file name. Otherwise every file uses the same parent.
                If giOyaPos = -1 Then
                    For intOyaPos = 0 To giOyaTableSu - 1
                        ' When no name matches, the counter ends at giOyaTableSu, one past the
                        ' last entry.
                        If Mid(gstrDaichoFileName(j1), 1, 4) = gsOyaKousyuName(intOyaPos) Then
                            Exit For
                        End If
                    Next
                Else
                    intOyaPos = giOyaPos
                End If

                'EXCELDAICHOUテーブルの読込
                sSql = " SELECT [EXCELDAICHOU].[ＤＢ表名], [EXCELDAICHOU].[ＤＢ項目名], [EXCELDAICHOU].[台帳シート名] "
                sSql = sSql + " , [EXCELDAICHOU].[台帳セル番地], [komoku].[コード変換表ＮＯ], [komoku].[項目実際タイプ], [hyo].[工種名] "
                sSql = sSql + " FROM ([EXCELDAICHOU] "
                sSql = sSql + " INNER JOIN [hyo] "
                sSql = sSql + " ON [EXCELDAICHOU].[表番号] = [hyo].[表番号]) "
                sSql = sSql + " LEFT JOIN [komoku] "
                sSql = sSql + " ON [EXCELDAICHOU].[表番号] = [komoku].[表番号] "
                sSql = sSql + " AND [EXCELDAICHOU].[ＤＢ項目名] = [komoku].[ＤＢ項目名] "

                If intOyaPos = -1 Then
                    sSql = sSql + " WHERE [EXCELDAICHOU].[表番号] = '' "
                Else
                    sSql = sSql + " WHERE [EXCELDAICHOU].[表番号] = '" & Replace(gsOyaKousyuName(intOyaPos), "'", "''") & "' "
                End If

                sSql = sSql + " AND [EXCELDAICHOU].[台帳セル番地] IS NOT NULL "
                sSql = sSql + " ORDER BY [EXCELDAICHOU].[表示順] "
                rs = gprDB.OpenRecordset(sSql, RecordsetTypeEnum.dbOpenDynaset)
                ' A parent with no mapped cells stops the whole load with False. The Finally block
                ' still quits and releases Excel, and rs is already Nothing, so it is not closed
                ' twice.
                If rs.EOF Then
                    rs.Close()
                    rs = Nothing
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    GetDaicho = False
                    Exit Function
                End If
                sTable = ConvStr(rs.Fields("ＤＢ表名").Value)
                sTemp = gstrDaichoFilePath + "\" + gstrDaichoFileName(j1)
                'Excelファイルオープン
                nowRow = 1
                ' The file opens in the hidden Excel instance created above, so no window or alert
                ' appears.
                objWorkbook = objWorkbooks.Open(sTemp)

                objWorksheets = objWorkbook.Worksheets

                ' An empty result lets the file be read. Any other text is shown to the user as
                ' the name of the missing sheet.
                str_Renamed = ChkSheet(objWorksheets, 1)
                If str_Renamed = "" Then
                    ' The row index subtracts the files skipped so far; e.g. j1 = 3 after one
                    ' skipped file writes to row 1.
                    grid1.Item(0, j1 - intSaiSu - 1).Value = False
                    For i = 4 To 10
                        ' The scan starts where the recordset stands and stops at the first
                        ' mapping row whose item name equals any name in this column's daityo row.
                        ' When none matches, the loop ends at EOF and the column is left empty.
                        Do Until rs.EOF
                            For j = 1 To 3
                                If daityo(i - 3, j) <> "" Then
                                    If daityo(i - 3, j) = ConvStr(rs.Fields("ＤＢ項目名").Value) Then
                                        Exit Do
                                    End If
                                End If
                            Next
                            rs.MoveNext()
                        Loop
                        If rs.EOF = False Then
                            ' The cell is always read from the first worksheet, whatever 台帳シート名
                            ' holds, and the range's displayed text is taken.
                            objSheets = objWorksheets.Item(1)
                            ObjRange = objSheets.Range(rs.Fields("台帳セル番地").Value)
                            sDBItem = ConvStr(ObjRange.Text)
                            ReleaseCOMObject(ObjRange)
                            ReleaseCOMObject(objSheets)
                            'コード変換対象の場合
                            If IsDBNull(rs.Fields("コード変換表ＮＯ").Value) = False Then
                                ' The untranslated code is kept in hidden column 10, then 11. The
                                ' grid has only 12 columns, so a third coded item in one file
                                ' would index past it and end in the Catch block.
                                grid1.Item(10 + nowRow - 1, j1 - intSaiSu - 1).Value = sDBItem
                                nowRow = nowRow + 1
                                sSql = " SELECT [コード内容] FROM [CODE] "
                                sSql = sSql + " WHERE [コード変換表ＮＯ] = '" & Replace(ConvStr(rs.Fields("コード変換表ＮＯ").Value), "'", "''") & "' "
                                sSql = sSql + " AND [コード] = '" & Replace(sDBItem, "'", "''") & "' "
                                rs1 = gprDB.OpenRecordset(sSql, RecordsetTypeEnum.dbOpenDynaset)
                                ' A code with no CODE entry becomes an empty string rather than
                                ' keeping the raw value.
                                If rs1.EOF = False Then
                                    sDBItem = ConvStr(rs1.Fields("コード内容").Value)
                                Else
                                    sDBItem = ""
                                End If
                                rs1.Close()
                                rs1 = Nothing
                            End If
                            '文字列の場合
                            If ConvStr(rs.Fields("項目実際タイプ").Value) = "9" Then
                                grid1.Item(i - 1, j1 - intSaiSu - 1).Value = sDBItem
                            Else
                                '路線の場合
                                If ConvStr(rs.Fields("ＤＢ項目名").Value) = "路線" Then
                                    ' 路線 loses any 号 and is padded to four digits; e.g. "12号"
                                    ' becomes "12" and then "0012".
                                    grid1.Item(i - 1, j1 - intSaiSu - 1).Value = VB6.Format(ConvStr(Replace(sDBItem, "号", "")), "0000")
                                Else
                                    grid1.Item(i - 1, j1 - intSaiSu - 1).Value = sDBItem
                                End If
                            End If
                        End If

                        ' Rewinding is needed because the next column's scan starts from the
                        ' current position.
                        rs.MoveFirst()
                    Next

                    s所在地自 = ConvStr(grid1.Item(3, j1 - intSaiSu - 1).Value)
                    s工事区分 = ConvStr(grid1.Item(11, j1 - intSaiSu - 1).Value)
                    s現旧区分 = ConvStr(grid1.Item(9, j1 - intSaiSu - 1).Value)

                    grid1.Item(2, j1 - intSaiSu - 1).Value = s現旧区分
                    ' The recordset sits on its first row after the last rewind, so 工種名 comes from
                    ' the first mapping row.
                    grid1.Item(1, j1 - intSaiSu - 1).Value = ConvStr(rs.Fields("工種名").Value)
                Else
                    Dim errlog As String
                    Dim OutErrMsg As String
                    errlog = "Err_log.txt"
                    OutErrMsg = "道路台帳の『" & gstrDaichoFileName(j1) & "』には『" & str_Renamed & "』シートが存在しませんでした。"
                    Call OutErrLog(errlog, OutErrMsg)
                    gintErrWriteFlg = 1
                    kButton = MsgBox("道路台帳の『" & gstrDaichoFileName(j1) & "』には『" & str_Renamed & "』シートが" & "存在しませんでした。" & vbLf & "処理を続けますか？" & vbLf & vbLf & "この『" & gstrDaichoFileName(j1) & "』を読み飛ばし、処理を続ける場合は「はい」、" & vbLf & "直前までの読み込み結果を表示する場合は「いいえ」、" & vbLf & "前の画面に戻る場合は「キャンセル」をクリックしてください。", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, vbNullString)

                    ' Yes skips this file and goes on. Cancel shuts Excel and returns False, so the
                    ' list closes. No leaves the loop and goes on to trim the rows read so far, then
                    ' returns True.
                    Select Case kButton
                        Case MsgBoxResult.Yes
                            ' The counter rises without a row being written, so the next file
                            ' reuses this grid row.
                            intSaiSu = intSaiSu + 1
                        Case MsgBoxResult.Cancel
                            intSaiSu = intSaiSu + 1
                            objWorkbook.Close()
                            objXls.Application.Quit()
                            objSheets = Nothing
                            objWorkbook = Nothing
                            objBook = Nothing
                            objXls = Nothing
                            rs.Close()
                            rs = Nothing
                            GetDaicho = False
                            '処理中止時はログ書込は行わない
                            Exit Function
                        ' Leaving here skips the per-file cleanup below. The recordset is then
                        ' closed in Finally. The skip count is not raised, so the row count
                        ' computed after the loop covers only earlier files.
                        Case MsgBoxResult.No
                            Exit For
                    End Select
                End If

                Call ReleaseCOMObject(objWorksheets)
                ' Passing False closes the workbook without saving anything.
                objWorkbook.Close(False)
                Call ReleaseCOMObject(objWorkbook)
                ' A skipped file keeps no name, so each name stays beside the row read from it.
                If j1 > intSaiSu And str_Renamed = "" Then
                    ReDim Preserve wTemp(j1 - intSaiSu - 1)
                    wTemp(j1 - intSaiSu - 1) = gstrDaichoFileName(j1)
                End If
                rs.Close()
                rs = Nothing
            Next j1
            Call ReleaseCOMObject(objWorkbooks)
            Call ReleaseCOMObject(objWorkbook)
            objXls.Quit()
            Call ReleaseCOMObject(objXls)
            '定義した行列数を実際の件数に合わせる
            grid1.RowCount = j1 - intSaiSu - 1

            ' Columns 8 to 11 stay in the grid as values the user does not see.
            grid1.Columns(8).Visible = False
            grid1.Columns(9).Visible = False
            grid1.Columns(10).Visible = False
            grid1.Columns(11).Visible = False

            ' j1 goes past the last index only when the loop ran to the end. It is lower when
            ' No left it early.
            If j1 > intMaxCellCount - 1 Then
                ' Erase empties the array, so ReDim Preserve only sets the new size; e.g. 4 names
                ' with 1 skipped gives indexes 0 to 2.
                If intMaxCellCount > intSaiSu Then
                    Erase gstrDaichoFileName
                    ReDim Preserve gstrDaichoFileName(intMaxCellCount - intSaiSu - 1)
                End If
            Else
                If j1 > intSaiSu Then
                    Erase gstrDaichoFileName
                    ReDim Preserve gstrDaichoFileName(j1 - intSaiSu - 1)
                End If
            End If

            ' The names of the files read are copied in from index 0, in the same order as the
            ' grid rows.
            Array.Copy(wTemp, gstrDaichoFileName, wTemp.Length)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            GetDaicho = True


        Catch ex As Exception
            ' Any failure, including a COM error from Excel, reports the message and returns
            ' False. Finally still runs.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("台帳一覧表作成でエラーが発生しました。(Module6:GetDaicho " & ex.Message & ")", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Nothing)
            GetDaicho = False
        Finally
            ' Finally runs on every exit, including the Exit Function paths, so Excel is quit on
            ' each of them unless objXls was already set to Nothing.
            If rs Is Nothing = False Then
                rs.Close()
                rs = Nothing
            End If
            If objWorkbook IsNot Nothing Then
                Call objWorkbook.Close(False)
            End If
            Call ReleaseCOMObject(ObjRange)
            Call ReleaseCOMObject(objSheets)
            Call ReleaseCOMObject(objWorksheets)
            Call ReleaseCOMObject(objWorkbooks)
            Call ReleaseCOMObject(objWorkbook)
            If objXls IsNot Nothing Then
                objXls.Quit()
            End If
            Call ReleaseCOMObject(objXls)

        End Try

    End Function

    '機能：親工種名一覧を作成し、値返し
    '
    '引数：なし
    '
    '戻値：0      ：正常終了
    '　　　１      ：ＭＤＢ接続失敗
    '
    '備考：
    Public Function GetOyaSisetu()

        Dim nowRow As Integer
        Dim intTmp As Integer
        Dim rs As Recordset
        Dim sTemp() As String = New String(7) {}
        Dim str_Renamed As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The three arrays are emptied and then grown with ReDim Preserve for each record starting
        ' at index 1. Index 0 stays unused, and the same index in each array describes one record.
        Erase gstrSisetu
        Erase gstrHuzuNo
        Erase gstrSeiriNo1
        '施設情報ＤＢ読込み
        If pSisetuOpenDB() = False Then
            GoTo Err_Exit
        End If
        nowRow = 1
        '施設テーブルを読込
        For intTmp = 0 To giOyaTableSu - 1
            ' The table name is put inside brackets unescaped, while the two values have their
            ' single quotes doubled.
            str_Renamed = "SELECT [工種番号],[附図対応番号],[整理番号１] FROM [" _
                 & gsOyaTableName(intTmp) _
                 & "]  WHERE ( [工事番号] = '" _
                 & Replace(gsKojiArray(1), "'", "''") _
                 & "' AND [工種番号] = '" _
                 & Replace(gsOyaKousyuName(intTmp), "'", "''") _
                 & "' ) ORDER BY [工種番号],[附図対応番号],[整理番号１]"
            rs = gSisetuDB.OpenRecordset(str_Renamed, RecordsetTypeEnum.dbOpenDynaset)
            Do Until rs.EOF
                ReDim Preserve gstrSisetu(nowRow)
                ReDim Preserve gstrHuzuNo(nowRow)
                ReDim Preserve gstrSeiriNo1(nowRow)
                ' The first array gets the parent's gsOyaKousyu entry for every record rather than
                ' a field value.
                gstrSisetu(nowRow) = gsOyaKousyu(intTmp)
                ' A null 附図対応番号 is stored as an empty string, while 整理番号１ below goes through
                ' ConvStr directly.
                If IsDBNull(rs.Fields("附図対応番号").Value) Then
                    gstrHuzuNo(nowRow) = ""
                Else
                    gstrHuzuNo(nowRow) = ConvStr(rs.Fields("附図対応番号").Value)
                End If

                gstrSeiriNo1(nowRow) = ConvStr(rs.Fields("整理番号１").Value)
                rs.MoveNext()
                nowRow = nowRow + 1
            Loop
            ' Each table's recordset is closed before the next parent table is queried.
            rs.Close()
        Next intTmp
        ' Success returns 0, and the shared database is closed before leaving.
        GetOyaSisetu = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call pSisetuCloseDB()
        Exit Function

Err_Exit:
        GetOyaSisetu = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call pSisetuCloseDB()

    End Function

    '機能：図面類台帳テーブル名を読込み
    '
    '引数：(I)sKosh    :工種名称
    '
    '戻値：なし
    '
    '備考：
    Public Sub GetZumenTbl(ByVal sKosh As String)
        Dim intTmp As Integer
        Dim intKoTable As Integer

        ' When the database does not open, gstrZumenTbl keeps its earlier value.
        If pPrOpenDB() = False Then Exit Sub
        '工事表LoopSTART
        For intTmp = 0 To giOyaTableSu - 1
            If gsOyaKousyuName(intTmp) = sKosh Then
                Exit For
            End If
        Next intTmp
        '工事表読込み
        Call pGetKoHyoTable(gprDB, gsOyaTableName(intTmp), gsOyaKousyuName(intTmp))
        ' Only the first child table whose name contains 図面類 is kept. If none does, gstrZumenTbl
        ' is left as it was.
        For intKoTable = 0 To giKoTableSu - 1
            If InStr(gsKoTableName(intKoTable), "図面類") Then
                gstrZumenTbl = gsKoTableName(intKoTable)
                Exit For
            End If
        Next
        ' The database is closed on every path that opened it.
        Call pPrCloseDB()

    End Sub

End Module
