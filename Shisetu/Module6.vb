' Holds the shared state of the ledger-data program and the routines that turn facility records
' into protected Excel ledger workbooks. ChkDaicho walks the parallel arrays gstrSisetu,
' gstrHuzuNo, gstrSeiriNo1 and gintKoshuCnt. For each entry it reads the table layout from the hyo
' and EXCELDAICHOU tables in gprDB. It then opens either a template or a workbook already written
' for the same facility, adds one sheet per matching gSisetuDB record, protects and saves it.
' ChkData checks one value against type and length limits, ChkSheet matches EXCELDAICHOU sheet
' names against a workbook, and GetHistoryDBLogin tests the history database.
Option Strict Off
Option Explicit On

Imports Scripting
Imports Microsoft.Office.Interop

Partial Module Module6

    ''' <summary>
    ''' Win32 call that changes a window's Z-order, position and size; with HWND_TOPMOST and
    ''' SWP_NOMOVE Or SWP_NOSIZE it raises a window above non-topmost windows without moving or
    ''' resizing it.
    ''' </summary>
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, _
                                       ByVal hWndInsertAfter As Integer, _
                                       ByVal X As Integer, _
                                       ByVal Y As Integer, _
                                       ByVal cx As Integer, _
                                       ByVal cy As Integer, _
                                       ByVal wFlags As Integer) As Integer
    Public Const HWND_TOPMOST As Short = -1
    Public Const SWP_NOMOVE As Short = 2
    Public Const SWP_NOSIZE As Short = 1

    Public Const D_SYSTEMTITLE As String = "道路施設基本データ作成システム"

    Public gHistoryDB As DAO.Database
    Public gHistoryDBName As String

    Public gsHiName As String

    Public gblnKizonFlg As Boolean
    Public gblnImageFlg As Boolean
    Public gblnDaichouFlg As Boolean
    Public gblnInputFlg As Boolean

    Public gintInputDaichoFlg As Integer

    Public gintRtnImgFlg As Integer

    Public gstrSystemTitle As String

    Public gstrSubTitle As String

    Public gstrSisetu() As String
    Public gstrHuzuNo() As String
    Public gstrSeiriNo1() As String
    Public gintKoshuCnt() As Integer

    Public gintHyoIdx As Integer
    Public gstrDaichoFileName() As String
    Public gstrDaichoFilePath As String

    Public gblnOutErrFlg As Boolean
    Public gintErrWriteFlg As Short
    Public gintErrCsvFlg As Short
    Public gsErrLogPath As String

    Public gstrFile As String

    Public gstrZumenTbl As String

    ''' <summary>
    ''' Module-private flags; miSheetErrFlg is copied into typeFile(i) after each sheet is built in
    ''' ChkDaicho, and a nonzero value ends sheet creation for that workbook.
    ''' </summary>
    Private miEntryFlg As Short
    Private miSheetErrFlg As Short

    Public gtypeDataChk() As typeKoshuChk
    Public gtypeDaichoKey() As typeDaichoKey

    Public giGazouMode As Short

    Public gscmbZumenNo() As String

    Public Plng保存FLG As Integer

    Public PTbl親 As udt親

    ''' <summary>
    ''' Starts as Nothing, so code reading it must create the list or test for Nothing first.
    ''' </summary>
    Friend gCheckResult As List(Of CheckResultItem) = Nothing
    Friend gCheckichiResult As Boolean = False

    ''' <summary>
    ''' Returns 2 when the TDAICHOU folder or a template is missing or any exception occurs, 1 when
    ''' gblnOutErrFlg ends up True and blnChkErr is True, and 0 otherwise. Early exits inside the
    ''' Try still run the Finally block, which closes any open book unsaved and quits Excel.
    ''' </summary>
    Public Function ChkDaicho(ByRef blnChkErr As Boolean) As Integer

        Dim fso As Scripting.FileSystemObject
        fso = New Scripting.FileSystemObject

        Dim i As Integer, n As Integer
        Dim intSheet As Integer
        Dim intSheetPos As Integer
        Dim lngUbound As Integer
        Dim strSql As String, strTemp As String
        Dim rs As DAO.Recordset
        Dim rs2 As DAO.Recordset
        Dim strTable As String
        Dim intIdx As Integer
        ' typeFile(i) holds the sheet-error flag of the workbook cached at column i of typeFname.
        Dim typeFile() As Short

        Dim strKofuno As String

        Dim strToPath As String
        Dim strValue As String
        Dim typeData() As String
        Dim strHuzu As String
        Dim strJigyo As String
        Dim objBook As Excel.Workbook
        Dim objBook2 As Excel.Workbook
        Dim objBooks As Excel.Workbooks = Nothing
        Dim objSheet As Excel.Worksheet
        Dim objSheets As Excel.Sheets
        Dim objRange As Excel.Range
        Dim objApp As Excel.Application = Nothing
        Dim blnSetFlg As Boolean
        Dim lngWidth As Integer
        Dim strHyoNo As String
        ' Cache of workbooks written for the current facility: row 1 is the work-type number, row
        ' 2 the attached-drawing number, row 3 the first serial number and row 4 the output file
        ' name; column 0 is never filled, entries start at 1.
        Dim typeFname(,) As String

        objBook = Nothing
        objBook2 = Nothing
        objSheets = Nothing
        objSheet = Nothing
        objRange = Nothing
        ReDim typeData(3)
        ReDim typeFname(4, 0)

        Try
            If Not fso.FolderExists(My.Application.Info.DirectoryPath & "\TDAICHOU") Then
                MsgBox("TDAICHOUフォルダがありません。")
                ChkDaicho = 2
                Exit Function
            End If

            gblnOutErrFlg = False

            ' lngUbound is the entry count, not the last index, so the loop runs n from 0 to
            ' count-1 and the progress step is Maximum divided by the count.
            lngUbound = gstrSisetu.Length
            strTemp = ""
            n = 0

            ' One hidden Excel instance serves every workbook; events, alerts and screen updating
            ' are turned off so opening, deleting and saving sheets raise no prompts.
            objApp = New Excel.Application
            objBooks = objApp.Workbooks
            objApp.EnableEvents = False
            objApp.DisplayAlerts = False
            objApp.ScreenUpdating = False
            ' n is not advanced once per pass: it moves by one for each record read from rs2, or
            ' by one when no template exists, so each fetched record consumes one entry of the
            ' global arrays.
            Do While n <= (lngUbound - 1)
                '初期化
                gintHyoIdx = gintKoshuCnt(n) - 1
                strHuzu = gstrHuzuNo(n)
                typeData(1) = gstrSeiriNo1(n)

                strSql = " SELECT [工種番号], [ＤＢ表名], [親子孫関係フラグ], [親ＤＢ表名], [子ＤＢ表名] "
                strSql = strSql & " FROM [hyo] "
                strSql = strSql & " WHERE [表番号] = '" & Replace(gtypeDataChk(gintHyoIdx).HyoNo, "'", "''") & "' "
                rs = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                strKofuno = ConvStr(rs.Fields("工種番号").Value)
                strTable = ConvStr(rs.Fields("ＤＢ表名").Value)
                ' The stored flag is 1-based; subtracting 1 gives 0 for a parent table, 1 for a
                ' child and 2 for a grandchild. A child looks up its parent table name and a
                ' grandchild its child table name.
                intIdx = CInt(rs.Fields("親子孫関係フラグ").Value) - 1
                If intIdx = 1 Then
                    strHyoNo = ConvStr(rs.Fields("親ＤＢ表名").Value)
                ElseIf intIdx = 2 Then
                    strHyoNo = ConvStr(rs.Fields("子ＤＢ表名").Value)
                Else
                    strHyoNo = ""
                End If
                rs.Close()
                rs = Nothing

                ' intSheetPos becomes the index of strTable in the parent, child or grandchild
                ' table list; when no name matches, the For loop leaves it equal to the list
                ' count. It is then passed to Makesheet_Daicho.
                Select Case intIdx
                    Case 0
                        For intSheetPos = 0 To giOyaTableSu - 1
                            If gsOyaTableName(intSheetPos) = strTable Then
                                Exit For
                            End If
                        Next intSheetPos
                    Case 1
                        pGetKoHyoTable(gprDB, strHyoNo, strKofuno)
                        For intSheetPos = 0 To giKoTableSu - 1
                            If gsKoTableName(intSheetPos) = strTable Then
                                Exit For
                            End If
                        Next intSheetPos
                    Case 2
                        pGetMagoHyoTable(gprDB, strHyoNo, strKofuno)
                        For intSheetPos = 0 To giMagoTableSu - 1
                            If gsMagoTableName(intSheetPos) = strTable Then
                                Exit For
                            End If
                        Next intSheetPos
                End Select

                ' MAX over a GROUP BY on 表番号 yields at most one template name per table number,
                ' ignoring rows without a sheet name.
                strSql = " SELECT MAX([台帳ファイル名]) FROM [EXCELDAICHOU]"
                strSql = strSql & " WHERE [表番号] = '" & Replace(gtypeDataChk(gintHyoIdx).HyoNo, "'", "''") & "' " '表番号の台帳を出すため
                strSql = strSql & " AND [台帳シート名] Is Not Null "
                strSql = strSql & " GROUP BY [表番号] "
                rs = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)  '現在の表に対するテンプレートファイル名を取得
                If rs.EOF Then
                    rs.Close()
                    rs = Nothing
                    n = n + 1
                Else
                    gstrFile = ConvStr(rs.Fields(0).Value)
                    rs.Close()
                    rs = Nothing

                    ' While consecutive entries share the same facility, a workbook already
                    ' written for the same work type and first serial number is reopened from the
                    ' output folder instead of the template. A new facility erases the cache, so
                    ' reuse only works when its entries are adjacent.
                    If gstrSisetu(n) = strTemp Then
                        lngWidth = UBound(typeFname, 2)
                        blnSetFlg = False
                        For i = 1 To lngWidth
                            If typeFname(1, i) = strKofuno And _
                            typeFname(3, i) = typeData(1) Then
                                strToPath = gstrDaichoFilePath & "\" & typeFname(4, i)
                                strValue = gstrDaichoFilePath & "\" & typeFname(4, i)
                                gstrFile = typeFname(4, i)
                                blnSetFlg = True
                                Exit For
                            End If
                        Next
                    Else
                        Erase typeFname
                        Erase typeFile
                        strTemp = gstrSisetu(n)
                        lngWidth = 0
                        blnSetFlg = False
                    End If

                    If blnSetFlg = False Then
                        ' The new workbook takes the next cache column; after Erase, lngWidth is 0
                        ' so the first one goes to column 1.
                        i = lngWidth + 1
                        strToPath = My.Application.Info.DirectoryPath & "\TDAICHOU\" & gstrFile
                        If Not fso.FileExists(strToPath) Then
                            MsgBox("テンプレートファイル " & gstrFile & _
                                    " がありません。")
                            ChkDaicho = 2
                            Exit Function
                        End If

                        ' Replaces the template's extension with the serial number plus .XLS; for
                        ' example template ABC.xls with serial 12 becomes ABC12.XLS. InStrRev
                        ' finds the last dot, so dots earlier in the name are kept.
                        gstrFile = Mid(gstrFile, 1, InStrRev(gstrFile, ".") - 1) & typeData(1) & ".XLS"
                        '出力先フォルダ名の「?」が文字化けする対策
                        gstrFile = ConvStr(Replace(gstrFile, "?", "_", 1, -1, CompareMethod.Text))
                        strValue = gstrDaichoFilePath & "\" & gstrFile
                        ReDim Preserve typeFname(4, i)
                        ReDim Preserve typeFile(i)
                        typeFname(1, i) = strKofuno
                        typeFname(2, i) = strHuzu
                        typeFname(3, i) = typeData(1)
                        typeFname(4, i) = gstrFile

                        typeFile(i) = 0
                    End If

                    ' strToPath is the template path for a new workbook or the earlier output for
                    ' a reused one; either way the book is saved to strValue below.
                    objBook = objBooks.Open(strToPath)
                    objSheets = objBook.Worksheets

                    ' Every sheet is unprotected so the header cells and the generated sheets can
                    ' be written.
                    For Each objSheet In objSheets
                        objSheet.Unprotect("lorsato")
                        ReleaseCOMObject(objSheet)
                    Next
                    ' Header cells are filled only for a workbook opened from the template; a
                    ' reopened workbook keeps what was written the first time.
                    If blnSetFlg = False Then
                        objSheet = objSheets.Item(1)
                        objRange = objSheet.Range("工事名")
                        ' The named ranges 工事名, 業者名, 責任者 and ＴＥＬ take elements 0, 4, 5 and 6 of
                        ' gsKojiArray, while the query below filters on element 1.
                        objRange.Value = gsKojiArray(0)
                        ReleaseCOMObject(objRange)
                        objRange = objSheet.Range("業者名")
                        objRange.Value = gsKojiArray(4)
                        ReleaseCOMObject(objRange)
                        objRange = objSheet.Range("責任者")
                        objRange.Value = gsKojiArray(5)
                        ReleaseCOMObject(objRange)
                        objRange = objSheet.Range("ＴＥＬ")
                        objRange.Value = gsKojiArray(6)
                        ReleaseCOMObject(objRange)

                        objRange = objSheet.Range("日付")
                        ' Writes the current date as year/month/day without zero padding, e.g. 2/5
                        ' stays as 2/5 and not 02/05.
                        objRange.Value = Today.ToString("yyyy/M/d")
                        ReleaseCOMObject(objRange)

                        objRange = objSheet.Range("バージョン")
                        objRange.Value = "Ver. " + gAppVer
                        ReleaseCOMObject(objRange)
                        ReleaseCOMObject(objSheet)
                    End If

                    strSql = "SELECT [工事区分Ｃ], [整理番号１], [整理番号２], [整理番号３] FROM [" & _
                                strTable & "] "
                    strSql = strSql & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    strSql = strSql & " AND [工種番号]='" & Replace(strKofuno, "'", "''") & "'"
                    ' A blank attached-drawing number matches only rows where 附図対応番号 is NULL, not
                    ' rows holding an empty string.
                    If RTrim(strHuzu) <> "" Then
                        strSql = strSql & " AND [附図対応番号] = '" & Replace(strHuzu, "'", "''") & "' "
                    Else
                        strSql = strSql & " AND [附図対応番号] IS NULL "
                    End If
                    strSql = strSql & " AND [整理番号１]='" & Replace(typeData(1), "'", "''") & "'"
                    strSql = strSql & " ORDER BY [整理番号１],[整理番号２],[整理番号３]"

                    ' Rows are read in serial-number order, so sheets are added in that order and
                    ' intSheet numbers them from 1.
                    rs2 = gSisetuDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    intSheet = 1
                    '同じ表に対して
                    Do While Not rs2.EOF And typeFile(i) = 0
                        strJigyo = ConvStr(IIf(IsDBNull(rs2.Fields("工事区分Ｃ").Value), "", ConvStr(rs2.Fields("工事区分Ｃ").Value)))
                        ' Rows with 工事区分Ｃ equal to "3" are skipped for child and grandchild
                        ' tables; every row of a parent table gets a sheet.
                        If intIdx = 0 Or strJigyo <> "3" Then
                            If intIdx = 1 Or intIdx = 2 Then
                                typeData(2) = ConvStr(rs2.Fields("整理番号２").Value)
                            End If
                            If intIdx = 2 Then
                                typeData(3) = ConvStr(rs2.Fields("整理番号３").Value)
                            End If

                            Makesheet_Daicho(objSheets, _
                                            intSheetPos, strHuzu, typeData, intSheet, _
                                            intIdx, True, objApp.Version, False)
                            intSheet = intSheet + 1
                            typeFile(i) = miSheetErrFlg
                        End If
                        rs2.MoveNext()
                        n = n + 1
                        With frmPrgsDlg
                            ' The progress value rises by Int(Maximum / count) per record and is
                            ' clamped at Maximum. With Maximum 100 and 3 entries it goes 33, 66,
                            ' 99; a further step would exceed 100 and sets it to 100.
                            If .progDispTime.Value + .progDispTime.Maximum / lngUbound > .progDispTime.Maximum Then
                                .progDispTime.Value = .progDispTime.Maximum
                            Else
                                .progDispTime.Value = .progDispTime.Value + CInt(Int(.progDispTime.Maximum / lngUbound))
                            End If
                            .Refresh()
                        End With
                    Loop

                    Do While Not rs2.EOF
                        With frmPrgsDlg
                            If .progDispTime.Value + .progDispTime.Maximum / lngUbound > .progDispTime.Maximum Then
                                .progDispTime.Value = .progDispTime.Maximum
                            Else
                                .progDispTime.Value = .progDispTime.Value + CInt(Int(.progDispTime.Maximum / lngUbound))
                            End If
                            .Refresh()
                        End With
                        rs2.MoveNext()
                        n = n + 1
                    Loop
                    rs2.Close()
                    rs2 = Nothing

                    ' Deletes sheets from the front of the workbook while the first sheet's name
                    ' contains " (1)", and stops at the first sheet without it.
                    objSheet = objSheets.Item(1)
                    Do While InStr(objSheet.Name, " (1)") <> 0
                        objApp.DisplayAlerts = False
                        objSheet.Delete()
                        ReleaseCOMObject(objSheet)
                        objSheet = objSheets.Item(1)
                    Loop
                    ReleaseCOMObject(objSheet)

                    ' A failure to protect or save stops the run and is reported by the outer
                    ' handler.
                    For Each objSheet In objSheets
                        ' Every sheet is protected again before saving.
                        objSheet.Protect("lorsato")
                        ReleaseCOMObject(objSheet)
                    Next

                    ' The first sheet is selected so the saved workbook opens on it.
                    CType(objSheets.Item(1), Excel.Worksheet).Select()

                    ' SaveAs writes to the output folder; the template itself is never overwritten
                    ' because strValue always points to gstrDaichoFilePath.
                    objBook.SaveAs(strValue)
                    objBook.Close()

                    objApp.ScreenUpdating = True

                    ReleaseCOMObject(objSheet)
                    ReleaseCOMObject(objSheets)
                    ReleaseCOMObject(objBook)
                End If

                My.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Loop
            objApp.Quit()
            ReleaseCOMObject(objApp)
            Try
                ' The helper workbooks are copied next to the outputs; a copy failure is ignored
                ' and does not change the result.
                FileCopy(gsPath & "\TDAICHOU\CODE\DIALOG.xls", gstrDaichoFilePath & "\DIALOG.xls")
            Catch ex As Exception
            End Try
            Try
                FileCopy(gsPath & "\TDAICHOU\CODE\CODE.xls", gstrDaichoFilePath & "\CODE.xls")
            Catch ex As Exception
            End Try
            If gblnOutErrFlg = True And blnChkErr = True Then
                ChkDaicho = 1
            Else
                ChkDaicho = 0
            End If

            Exit Function

        Catch ex As Exception
            MsgBox("台帳形式データチェックでエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
            ChkDaicho = 2
            Exit Function
        Finally
            If objBook IsNot Nothing Then
                objBook.Close(False)
            End If
            ReleaseCOMObject(objSheet)
            ReleaseCOMObject(objSheets)
            ReleaseCOMObject(objBooks)
            ReleaseCOMObject(objBook)
            If objApp IsNot Nothing Then
                objApp.Quit()
            End If
            ReleaseCOMObject(objApp)
            objApp = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when the value passes and 1 when blnChkAll is set and the value is blank or starts
    ''' with a null character. Any other result is the failed-check codes joined in order and read
    ''' as a number: 2 for a code without decoded text, 3 for a length over the limit and 4 for a
    ''' non-numeric value. For example, a length error plus a non-numeric value gives 34.
    ''' </summary>
    Private Function ChkData(ByRef blnChkAll As Boolean, _
                                ByRef strValue As String, _
                                ByRef strType As String, _
                                ByRef intZen As Integer, _
                                ByRef intSyo As Integer, _
                                Optional ByRef strCode As String = "", _
                                Optional ByRef strDecode As String = "") As Integer

        Dim strErr As String = ""
        Dim intLen As Integer, intLenB As Integer
        Dim intKeisuSeisu As Integer, intKeisuKeta As Integer
        Dim intIdx As Integer
        Dim intIdx2 As Integer
        Dim intPos As Integer

        If blnChkAll Then
            'nul chk
            If RTrim(strValue) = "" Then
                ChkData = 1
                Exit Function
            End If
            If Asc(strValue) = 0 Then
                ChkData = 1
                Exit Function
            End If
        End If

        intLen = Len(strValue)
        intLenB = VBStrings.LenB(strValue)
        intKeisuSeisu = 0
        intKeisuKeta = 0
        'チェック
        ChkData = 0

        ' For numeric type "9", the placeholders ?, *, # and - skip every check and return 0.
        If strType = "9" Then
            '数字
            If strValue = "?" Or strValue = "*" Or strValue = "#" Or strValue = "-" Then
                '無
            Else
                ' With no decimal places allowed, the whole length measured by VBStrings.LenB must
                ' not exceed intZen.
                If IsDBNull(intSyo) = True Or intSyo = 0 Then
                    '小数
                    If intLenB > intZen Then
                        strErr = strErr & "3"
                    End If
                Else
                    '.（半角）が存在するか
                    intIdx = InStr(strValue, ".")
                    '．（全角）が存在するか
                    intIdx2 = InStr(strValue, "．")
                    '存在する位置を代入
                    If intIdx = 0 Or intIdx2 = 0 Then
                        intPos = intIdx + intIdx2
                    Else
                        If intIdx > intIdx2 Then
                            intPos = intIdx2
                        Else
                            intPos = intIdx
                        End If
                    End If
                    If intIdx <> 0 Or intIdx2 <> 0 Then
                        intKeisuSeisu = VBStrings.LenB(Mid(strValue, 1, intPos - 1))
                        intKeisuKeta = VBStrings.LenB(Mid(strValue, intPos + 1, intLen - intPos))
                    Else
                        intKeisuSeisu = intLenB
                    End If
                    ' intZen counts all digits and intSyo the decimal ones. For "123.45" with
                    ' intZen 5 and intSyo 2, and a LenB of 3 for "123" and 2 for "45", the integer
                    ' part 3 ≤ 3, the fraction 2 ≤ 2 and the total 6 ≤ 8, so no code is added.
                    If intKeisuSeisu > intZen - intSyo Or intKeisuKeta > intSyo Or _
                                                    intLenB > intZen + intSyo + 1 Then
                        strErr = strErr & "3"
                    End If
                End If
                If blnChkAll Then
                    If IsNumeric(strValue) = False Then
                        '数字
                        strErr = strErr & "4"
                    End If
                End If
            End If
        Else
            '数字以外
            If intLenB > intZen Then
                strErr = strErr & "3"
            End If
            If blnChkAll Then
                Select Case strType
                    Case "C"
                        If strCode <> "" And strDecode = "" Then
                            strErr = strErr & "2"
                        End If
                    Case "N"
                End Select
            End If
        End If

        If RTrim(strErr) <> "" Then
            ChkData = CType(strErr, Short)
        Else
            ChkData = 0
        End If

        Exit Function

    End Function

    ''' <summary>
    ''' Returns the first sheet name listed for the current parent work type's template that is not
    ''' among the first intSheetCnt sheets. A matched name is cleared, so an empty result means
    ''' every name checked was found.
    ''' </summary>
    Private Function ChkSheet(ByVal objSheet As Excel.Sheets, ByVal intSheetCnt As Integer) As String

        Dim blnFind As Boolean
        Dim intSheetPos As Integer
        Dim rs As DAO.Recordset
        Dim strFName As String
        Dim strSql As String
        Dim strBook As String
        Dim strSheet As String

        strSql = " SELECT [台帳ファイル名] "
        strSql = strSql & " FROM [EXCELDAICHOU] "
        ' giOyaPos = -1 means no parent work type is selected, and the query then matches rows
        ' with an empty table number.
        If giOyaPos = -1 Then
            strSql = strSql & " WHERE [表番号] = '' "
        Else
            strSql = strSql & " WHERE [表番号] = '" & Replace(gsOyaKousyuName(giOyaPos), "'", "''") & "' "
        End If
        strSql = strSql & " AND [台帳ファイル名] IS NOT NULL "
        strSql = strSql & " GROUP BY [台帳ファイル名] "

        rs = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)

        ' When several file names exist, only the first row returned is used.
        If Not rs.EOF Then
            strFName = ConvStr(rs.Fields("台帳ファイル名").Value)
        End If

        rs.Close()
        rs = Nothing

        strSql = " SELECT [台帳シート名] FROM [EXCELDAICHOU]"
        strSql = strSql & " WHERE [台帳ファイル名] = '" & Replace(strFName, "'", "''") & "' "
        strSql = strSql & " GROUP BY [台帳シート名] "
        strSql = strSql & " ORDER BY [台帳シート名] "

        rs = gprDB.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenDynaset)

        Do While rs.EOF = False

            strBook = ConvStr(rs.Fields("台帳シート名").Value)
            blnFind = False
            '台帳名がEXCELDAICHOUの中に存在するのか
            For intSheetPos = 1 To intSheetCnt
                Dim objWorkSheet As Excel.Worksheet = objSheet.Item(intSheetPos)
                strSheet = objWorkSheet.Name
                ReleaseCOMObject(objWorkSheet)

                If (strBook = strSheet) Then
                    '一致する台帳があった
                    blnFind = True
                    Exit For
                End If

            Next intSheetPos

            If Not blnFind Then
                Exit Do
            Else
                '次のシートをチェックするため、空にする
                strBook = ""
            End If

            ' With a single sheet in the workbook, only the first listed sheet name is checked.
            If intSheetCnt = 1 Then
                Exit Do
            Else
                rs.MoveNext()
            End If

        Loop

        rs.Close()
        rs = Nothing
        ChkSheet = strBook
        Exit Function

    End Function

    ''' <summary>
    ''' Only when the ledger mode flag is set, opens and immediately closes the history database to
    ''' prove it is reachable. It returns False only if that open fails, and True otherwise,
    ''' including when the flag is off.
    ''' </summary>
    Public Function GetHistoryDBLogin() As Boolean

        GetHistoryDBLogin = False
        If gblnDaichouFlg = True Then
            If pHistoryOpenDB() = False Then
                Exit Function
            End If
            pHistoryCloseDB()
        End If

        GetHistoryDBLogin = True

        Exit Function

    End Function

End Module
