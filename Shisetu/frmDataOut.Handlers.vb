' Handlers for a form that exports the checked KOJI entries either as a quoted comma-separated
' .dsj text file or, through separate XML routines, into a delivery folder that holds an index XML
' file. Option1 and Option2 switch between the XML and .dsj modes. The drive and directory lists
' choose and validate the target folder and store it in fsPath. pbWrite_Click builds fsFName from
' that folder and dispatches to DataOut or the XML routines. DataOut descends parent, child and
' grandchild tables and writes a DM label line and a DT value line per record, with columns taken
' from komoku. State is shared through fields such as fsPath, fsFName, fiInfFlg, giInputFlg and
' gsINDEX_XML, so the folder handlers must run before writing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmDataOut
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes fsFName for each checked entry in gsKoji_no/gsKoji_year. Data rows come from
    ''' gSisetuDB and column definitions come from komoku in gprDB. Both databases must open or it
    ''' returns without writing, and if only the second fails the first is closed again. For each
    ''' KOJI row it writes one KT line and stamps ファイル出力日付 with today's date, then walks the parent,
    ''' child and grandchild tables. Any runtime error closes the file, restores the cursor, closes
    ''' both databases and rethrows to the caller.
    ''' </summary>
    Private Sub DataOut()
        Dim iCnt As Integer
        Dim i As Integer
        Dim iCntT As Integer
        Dim iCntM As Integer
        ' Filled in step with sFLWKa, one entry per parent row at indexes 0 to iCntT-1; the pair
        ' keys both the child and grandchild queries for that parent row.
        Dim sFLWK() As String '附図対応番号保存配列
        Dim sFLWKa() As String '整理番号１保存配列
        ' Used from index 1, not 0, because iCntM is incremented before each store; ReDim to
        ' RecordCount gives indexes 0..RecordCount, so the last child row still fits.
        Dim sFLWK2() As String '整理番号２保存配列
        Dim rs As DAO.Recordset
        Dim rsQ As DAO.Recordset
        Dim rsqK As DAO.Recordset
        Dim rsqM As DAO.Recordset
        Dim rsOut As DAO.Recordset
        Dim rsIn As DAO.Recordset
        Dim fsstr As String
        Dim fsstr1 As String
        Dim fsstr2 As String
        Dim fsGetVal As String
        Dim i2 As Integer
        Dim i3s As Integer
        Dim i4 As Integer
        Dim i5 As Integer
        Dim i6s As Integer
        If pSisetuOpenDB = False Then
            Exit Sub
        End If
        If pPrOpenDB = False Then
            Call pSisetuCloseDB()
            Exit Sub
        End If
        ' The handler is armed only after both databases are open and before the file is opened,
        ' so its cleanup always has both databases to close.
        On Error GoTo DataOutErr
        ' インプットデータ開く
        FileOpen(1, fsFName, OpenMode.Output)
        Cursor.Current = Cursors.WaitCursor

        ' One pass per checked entry, from 0 to giChkCnt-1; with giChkCnt = 0 the file is created
        ' empty.
        For iCnt = 0 To giChkCnt - 1

            'データエリア検索
            fsstr = "SELECT [工事名称],[工事番号],[工事年度],[発注者名],[請負会社名],[請負責任者名],[請負者電話番号],[ファイル出力日付] FROM [KOJI]"
            ' Single quotes are doubled so a value containing ' cannot end the SQL string literal
            ' early.
            fsstr = fsstr & " WHERE [工事番号]='" & Replace(gsKoji_no(iCnt), "'", "''") & "'"
            fsstr = fsstr & " AND [工事年度]='" & Replace(gsKoji_year(iCnt), "'", "''") & "'"
            rs = gSisetuDB.OpenRecordset(fsstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' With no matching KOJI row the recordset is closed here, and the jump to
            ' NextKojiParam passes over the rs.Close further down.
            If rs.EOF = True Then
                rs.Close()
                GoTo NextKojiParam
            Else
                rs.MoveFirst()
                fsstr1 = ""
                ' Only fields 0 to 6 are written, giving a line such as
                ' KT,"a","b","c","d","e","f","g"; nulls become "". Field 7, ファイル出力日付, is selected
                ' only so it can be updated below.
                For i = 0 To 6
                    If IsDBNull(rs.Fields(i).Value) Then
                        fsstr2 = ""
                    Else
                        fsstr2 = rs.Fields(i).Value
                    End If
                    If i = 0 Then
                        fsstr1 = "KT,""" & fsstr2 & """"
                    Else
                        fsstr1 = fsstr1 & "," & """" & fsstr2 & """"
                    End If
                Next
                PrintLine(1, fsstr1)
            End If
            ' The date is stamped on every export of this row, even when no parent table has data
            ' for it.
            rs.Edit()
            rs.Fields("ファイル出力日付").Value = Today()
            rs.Update(1, False)
            ' One pass per parent table listed in gsOyaTableName, with its matching
            ' gsOyaKousyuName and gsOyaSisetuName.
            For i = 0 To giOyaTableSu - 1
                '親テーブル用データエリア検索
                fsstr1 = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & Replace(gsOyaTableName(i), "'", "''") & "')) ORDER BY [表示順]"
                ' Column list for the table: Fields(0) is the DB column name and Fields(1) is the
                ' label. Rows whose flag is '0' are excluded, and rows come in 表示順 order. It is
                ' rewound with MoveFirst for every data row.
                rsOut = gprDB.OpenRecordset(fsstr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                fsstr = "SELECT * FROM " & gsOyaTableName(i)
                fsstr = fsstr & " WHERE [工事番号]='" & Replace(gsKoji_no(iCnt), "'", "''") & "'"
                fsstr = fsstr & " AND [工種番号]='" & Replace(gsOyaKousyuName(i), "'", "''") & "'"
                rsqK = gSisetuDB.OpenRecordset(fsstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' With no rows for this 工種番号, the jump to NextOyaTable still closes rsOut and
                ' skips all child tables of this parent.
                If rsqK.EOF = True Then
                    rsqK.Close()
                    GoTo NextOyaTable
                Else
                    ' MoveLast makes RecordCount cover every row before the arrays are sized.
                    ' ReDim(n) gives n+1 slots, so 3 rows give indexes 0..3, slots 0..2 are
                    ' filled, and iCntT ends at 3.
                    rsqK.MoveLast(0)
                    Erase sFLWK, sFLWKa
                    ReDim sFLWK(rsqK.RecordCount)
                    ReDim sFLWKa(rsqK.RecordCount)
                    rsqK.MoveFirst()
                    iCntT = 0
                    Do Until rsqK.EOF
                        sFLWK(iCntT) = ConvStr(rsqK.Fields("附図対応番号").Value)
                        sFLWKa(iCntT) = ConvStr(rsqK.Fields("整理番号１").Value)
                        rsOut.MoveFirst()
                        fsstr1 = ""
                        i3s = 1
                        ' The label line is written again before every data row, not once per
                        ' table, for example DM,"S","L1","L2". If komoku lists no columns, fsstr1
                        ' stays empty and a blank line is written.
                        Do Until rsOut.EOF = True
                            fsGetVal = rsOut.Fields(1).Value
                            If i3s = 1 Then
                                fsstr1 = "DM,""" & gsOyaSisetuName(i) & """,""" & fsGetVal & """"
                            Else
                                fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                            End If
                            rsOut.MoveNext()
                            i3s = i3s + 1
                        Loop
                        PrintLine(1, fsstr1)
                        rsOut.MoveFirst()
                        fsstr1 = ""
                        i3s = 1
                        ' Values are looked up by the column names in rsOut.Fields(0), in the same
                        ' order as the labels, so each DT column lines up with the DM column
                        ' above. With X=5 and Y null this gives DT,"S","5","".
                        Do Until rsOut.EOF = True
                            If IsDBNull(rsqK.Fields(rsOut.Fields(0)).Value) Then
                                fsGetVal = ""
                            Else
                                fsGetVal = rsqK.Fields(rsOut.Fields(0)).Value
                            End If
                            If i3s = 1 Then
                                fsstr1 = "DT,""" & gsOyaSisetuName(i) & """,""" & fsGetVal & """"
                            Else
                                fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                            End If
                            rsOut.MoveNext()
                            i3s = i3s + 1
                        Loop
                        PrintLine(1, fsstr1)
                        rsqK.MoveNext()
                        iCntT = iCntT + 1
                    Loop
                    rsqK.Close()

                    ' The loop below reads giKoTableSu, gsKoTableName, gsKoKousyuName and
                    ' gsKoSisetuName after this call for the current parent table.
                    Call pGetKoHyoTable(gprDB, gsOyaTableName(i), gsOyaKousyuName(i))
                    For i2 = 0 To giKoTableSu - 1

                        '子テーブル用データエリア検索
                        fsstr1 = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & Replace(gsKoTableName(i2), "'", "''") & "')) ORDER BY [表示順]"
                        rsQ = gprDB.OpenRecordset(fsstr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        ' For each stored parent row, child rows must match that row's 附図対応番号 and
                        ' 整理番号１ as well as the child 工種番号. With no match, NextKoTable moves on to
                        ' the next parent row.
                        For i4 = 0 To iCntT - 1
                            fsstr = "SELECT * FROM " & gsKoTableName(i2)
                            fsstr = fsstr & " WHERE [工事番号]='" & Replace(gsKoji_no(iCnt), "'", "''") & "'"
                            fsstr = fsstr & " AND [附図対応番号]='" & Replace(sFLWK(i4), "'", "''") & "'"
                            fsstr = fsstr & " AND [整理番号１]='" & Replace(sFLWKa(i4), "'", "''") & "'"
                            fsstr = fsstr & " AND [工種番号] = '" & Replace(gsKoKousyuName(i2), "'", "''") & "'"
                            rsqM = gSisetuDB.OpenRecordset(fsstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            If rsqM.EOF = True Then
                                rsqM.Close()
                                GoTo NextKoTable
                            Else

                                rsqM.MoveLast(0)
                                Erase sFLWK2
                                ReDim sFLWK2(rsqM.RecordCount)

                                rsqM.MoveFirst()
                                iCntM = 0
                                Do Until rsqM.EOF
                                    ' With two child rows the loop stores sFLWK2(1) and sFLWK2(2)
                                    ' and leaves iCntM = 2, which is the upper bound of the
                                    ' grandchild loop.
                                    iCntM = iCntM + 1
                                    sFLWK2(iCntM) = ConvStr(rsqM.Fields("整理番号２").Value)
                                    rsQ.MoveFirst()
                                    fsstr1 = ""
                                    i3s = 1
                                    Do Until rsQ.EOF = True
                                        fsGetVal = rsQ.Fields(1).Value
                                        If i3s = 1 Then
                                            fsstr1 = "DM,""" & gsKoSisetuName(i2) & """,""" & fsGetVal & """"
                                        Else
                                            fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                                        End If
                                        rsQ.MoveNext()
                                        i3s = i3s + 1
                                    Loop
                                    PrintLine(1, fsstr1)
                                    rsQ.MoveFirst()
                                    fsstr1 = ""
                                    i3s = 1
                                    Do Until rsQ.EOF
                                        If IsDBNull(rsqM.Fields(rsQ.Fields(0)).Value) Then
                                            fsGetVal = ""
                                        Else
                                            fsGetVal = rsqM.Fields(rsQ.Fields(0)).Value
                                        End If
                                        If i3s = 1 Then
                                            fsstr1 = "DT,""" & gsKoSisetuName(i2) & """,""" & fsGetVal & """"
                                        Else
                                            fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                                        End If
                                        rsQ.MoveNext()
                                        i3s = i3s + 1
                                    Loop
                                    PrintLine(1, fsstr1)
                                    rsqM.MoveNext()
                                Loop
                                ' rsqM must be closed here, because the grandchild loop below
                                ' reassigns the same variable.
                                rsqM.Close()


                                ' This call sits inside the parent-row loop, so the grandchild
                                ' table list is rebuilt for every parent row of every child table.
                                Call pGetMagoHyoTable(gprDB, gsKoTableName(i2), gsKoKousyuName(i2))
                                For i5 = 0 To giMagoTableSu - 1

                                    'マゴテーブル用データエリア検索
                                    fsstr1 = "SELECT [ＤＢ項目名],[入力時項目名] FROM komoku WHERE ((NOT [入力対象有無フラグ] = '0') AND ([ＤＢ表名] = '" & Replace(gsMagoTableName(i5), "'", "''") & "')) ORDER BY [表示順]"
                                    rsIn = gprDB.OpenRecordset(fsstr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                    ' Each child row's 整理番号２ (1..iCntM) is combined with the
                                    ' current parent row's sFLWK(i4)/sFLWKa(i4). With no
                                    ' grandchild rows, NextMagoTable moves on to the next child
                                    ' row.
                                    For i6s = 1 To iCntM
                                        fsstr = "SELECT * FROM " & gsMagoTableName(i5)
                                        fsstr = fsstr & " WHERE [工事番号]='" & Replace(gsKoji_no(iCnt), "'", "''") & "'"
                                        fsstr = fsstr & " AND [附図対応番号]='" & Replace(sFLWK(i4), "'", "''") & "'"
                                        fsstr = fsstr & " AND [整理番号１]='" & Replace(sFLWKa(i4), "'", "''") & "'"
                                        fsstr = fsstr & " AND [整理番号２]='" & Replace(sFLWK2(i6s), "'", "''") & "'"
                                        fsstr = fsstr & " AND [工種番号] = '" & Replace(gsMagoKousyuName(i5), "'", "''") & "'"
                                        rsqM = gSisetuDB.OpenRecordset(fsstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                        If rsqM.EOF = True Then
                                            rsqM.Close()
                                            GoTo NextMagoTable
                                        Else
                                            rsqM.MoveFirst()
                                            Do Until rsqM.EOF
                                                rsIn.MoveFirst()
                                                fsstr1 = ""
                                                i3s = 1
                                                Do Until rsIn.EOF = True
                                                    fsGetVal = rsIn.Fields(1).Value
                                                    If i3s = 1 Then
                                                        fsstr1 = "DM,""" & gsMagoSisetuName(i5) & """,""" & fsGetVal & """"
                                                    Else
                                                        fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                                                    End If
                                                    rsIn.MoveNext()
                                                    i3s = i3s + 1
                                                Loop
                                                PrintLine(1, fsstr1)
                                                rsIn.MoveFirst()
                                                fsstr1 = ""
                                                i3s = 1
                                                Do Until rsIn.EOF
                                                    If IsDBNull(rsqM.Fields(rsIn.Fields(0)).Value) Then
                                                        fsGetVal = ""
                                                    Else
                                                        fsGetVal = rsqM.Fields(rsIn.Fields(0)).Value
                                                    End If
                                                    If i3s = 1 Then
                                                        fsstr1 = "DT,""" & gsMagoSisetuName(i5) & """,""" & fsGetVal & """"
                                                    Else
                                                        fsstr1 = fsstr1 & "," & """" & fsGetVal & """"
                                                    End If
                                                    rsIn.MoveNext()
                                                    i3s = i3s + 1
                                                Loop
                                                PrintLine(1, fsstr1)
                                                rsqM.MoveNext()
                                            Loop
                                            rsqM.Close()
                                        End If
NextMagoTable:
                                    Next
                                    ' The grandchild column list is closed after all child rows
                                    ' have been tried for that table.
                                    rsIn.Close()

                                Next
                            End If

NextKoTable:
                        Next
                        ' The child column list is closed only after every parent row has been
                        ' processed for this child table.
                        rsQ.Close()

                    Next
                End If
NextOyaTable:
                ' The NextOyaTable label sits before this close, so rsOut is closed both on the
                ' skip path and on the normal path.
                rsOut.Close()
            Next i

            ' Reached only when the KOJI row existed; the empty case closed rs earlier and jumps
            ' past this line.
            rs.Close()
NextKojiParam:
        Next

        ' The file and both databases are closed before the completion message, so the file is
        ' complete when the user sees it.
        FileClose(1)
        Cursor.Current = Cursors.Default
        '施設用データベースクローズ
        Call pPrCloseDB()
        Call pSisetuCloseDB()

        ' メッセージ出力
        'データ出力完了
        MsgBox("データ出力が完了しました。", MsgBoxStyle.Information, "データ出力")
        Exit Sub
DataOutErr:
        ' The exception is captured before cleanup so it can be rethrown after the file and
        ' databases are closed.
        Dim exOut As Exception = Err.GetException()
        FileClose(1)
        Cursor.Current = Cursors.Default
        Call pPrCloseDB()
        Call pSisetuCloseDB()
        Throw exOut

    End Sub

    ''' <summary>
    ''' Sends an F1 keystroke and relies on it reaching frmDataOut_KeyDown, which opens the help
    ''' topic.
    ''' </summary>
    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        'ヘルプ呼び出し(Helpファイル使用)
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Opens frmImgShuSel modally.
    ''' </summary>
    Private Sub pbImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbImage.Click
        'サムネール表示
        frmImgShuSel.ShowDialog()
    End Sub

    ''' <summary>
    ''' Records this form's name in gsForm before opening frmKouji modally. Afterwards it enables
    ''' writing only if giOrgInFlg was set to 1.
    ''' </summary>
    Private Sub pbInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbInfo.Click
        gsForm = "frmDataOut"
        frmKouji.ShowDialog()
        If giOrgInFlg = 1 Then pbWrite.Enabled = True
    End Sub

    ''' <summary>
    ''' Validates a folder change, then copies the folder into filWrite, fsPath and gsSelPath. In
    ''' XML mode it also checks for the index file and sets fiInfFlg, which pbWrite_Click requires
    ''' before writing.
    ''' </summary>
    Private Sub dirWrite_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirWrite.Change
        ' ディレクトリリストボックスで選択されたフォルダとファイルリストボックスのフォルダを同じにする
        ' ファイルの書き込み可不可チェックを行う
        Dim fs As New Scripting.FileSystemObject
        Dim fgetstr As Scripting.Folder
        fgetstr = fs.GetFolder(dirWrite.Path)
        ' 17 is the FileSystemObject ReadOnly (1) plus Directory (16) attribute. Only that exact
        ' value is rejected, and the list reverts to filWrite.Path, which still holds the last
        ' accepted folder.
        If fgetstr.Attributes = 17 Then
            MsgBox("書き込み可能なフォルダを選択して下さい。", MsgBoxStyle.Exclamation, "書き込み不可")
            dirWrite.Path = filWrite.Path
            fgetstr = Nothing
            Exit Sub
        Else
            filWrite.Path = dirWrite.Path

            fsPath = dirWrite.Path

            gsSelPath = fsPath
            ' The index check applies only in XML mode (giInputFlg = 0).
            If giInputFlg = 0 Then

                ' The index file name follows the 工事 kind radio. If none is checked, gsINDEX_XML
                ' keeps its previous value.
                If _opKojiKind_1.Checked = True Then
                    gsINDEX_XML = "INDEX_C.XML"
                ElseIf _opKojiKind_2.Checked = True Then
                    gsINDEX_XML = "INDEX_EC.XML"
                ElseIf _opKojiKind_3.Checked = True Then
                    gsINDEX_XML = "INDEX_MC.XML"
                End If
                ' fiInfFlg = 1 tells pbWrite_Click that the folder already holds the index file;
                ' otherwise the tooltip names the file that is needed.
                If fs.FileExists(fsPath & "\" & gsINDEX_XML) = True Then
                    fiInfFlg = 1
                    ToolTip1.SetToolTip(pbWrite, "")
                Else
                    fiInfFlg = 0
                    ToolTip1.SetToolTip(pbWrite, "'" & gsINDEX_XML & "'がある電子納品フォルダを指定して下さい。")
                End If
            End If

            fgetstr = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rejects drives the user cannot write to and otherwise moves the directory list to the new
    ''' drive. Any error, such as a drive that is not ready, also restores the drive list.
    ''' </summary>
    Private Sub drvWrite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvWrite.SelectedIndexChanged
        ' ドライブリストボックスで選択されたドライブとディレクトリリストボックスのドライブを同じにする
        ' ディレクトリの書き込み可不可チェックを行う
        Dim fs As New Scripting.FileSystemObject
        Dim fgetstr As Scripting.Drive

        Try
            fgetstr = fs.GetDrive(fs.GetDriveName(drvWrite.Drive))
            ' DriveType 4 is the FileSystemObject value for a CD-ROM drive.
            If fgetstr.DriveType = 4 Then
                MsgBox("書き込み可能なドライブを選択して下さい。", MsgBoxStyle.Exclamation, "書き込み不可")
                ' Points the drive list back at the drive of the current folder.
                drvWrite.Drive = dirWrite.Path
                fgetstr = Nothing
                Exit Sub
            End If
            ' Setting dirWrite.Path runs dirWrite_Change, so the new folder goes through the same
            ' writability check.
            dirWrite.Path = drvWrite.Drive
            fgetstr = Nothing
        Catch Ex As Exception
            drvWrite.Drive = dirWrite.Path
            fgetstr = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Copies the clicked file name into tbFName, where it can still be edited before pbWrite_Click
    ''' builds fsFName.
    ''' </summary>
    Private Sub filWrite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filWrite.SelectedIndexChanged
        ' ファイルファイル選択されたファイルをファイル名に返す
        tbFName.Text = filWrite.Items(filWrite.SelectedIndex)
    End Sub
    ''' <summary>
    ''' F1 opens OPHelp_C.chm from the application folder at the given topic id, using a new Control
    ''' as the owner.
    ''' </summary>
    Private Sub frmDataOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim f As New System.Windows.Forms.Control
            Call Help.ShowHelp(f, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "14001")
        End If
    End Sub

    ''' <summary>
    ''' Starts in XML mode on the application folder with default flags, then switches to .dsj mode
    ''' when giInputFlg = 1.
    ''' </summary>
    Private Sub frmDataOut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' タイトルの設定
        ' 起動パスを表示

        ' モジュールレベル変数初期化
        dirWrite.Path = My.Application.Info.DirectoryPath
        filWrite.Pattern = "*.XML"
        tbFName.Text = "*.XML"

        ' After Path is set, DirList at DirListIndex gives the folder just selected, so fsPath
        ' starts as the application folder.
        fsPath = dirWrite.DirList(dirWrite.DirListIndex)
        fiInfFlg = 0

        giOrgCnt = 0
        gsSelPath = ""
        If giOrgInFlg = 1 Then
            pbWrite.Enabled = True
        End If
        ' Checking Option2 runs Option2_CheckedChanged, which switches the controls into .dsj
        ' mode.
        If giInputFlg = 1 Then
            Option2.Checked = True
        End If



        Call TitleBer(Me, False)
        ' gsSelPath was cleared above and is set to the application folder here. The gsINDEX_XML
        ' default matches the _opKojiKind_1 choice.
        gsSelPath = My.Application.Info.DirectoryPath
        gsINDEX_XML = "INDEX_C.XML"
    End Sub

    ''' <summary>
    ''' XML mode: pbWrite stays disabled until the pbInfo dialog sets giOrgInFlg.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            filWrite.Pattern = "*.XML"
            pbInfo.Enabled = True
            pbImage.Enabled = True
            pbWrite.Enabled = False
            tbFName.Enabled = False
            tbFName.Text = "*.XML"
            filWrite.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' .dsj mode: the file list and name box become editable and writing is allowed at once.
    ''' </summary>
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged

        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            filWrite.Pattern = "*.dsj"
            pbInfo.Enabled = False
            pbImage.Enabled = False
            pbWrite.Enabled = True
            tbFName.Enabled = True
            tbFName.Text = "*.dsj"
            filWrite.Enabled = True
        End If
    End Sub

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        ' 戻るボタン
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Requires at least one registered facility, then builds fsFName in both modes. In .dsj mode
    ''' it confirms and runs DataOut. In XML mode it prepares template files, runs the checks and
    ''' calls XmlOut.
    ''' </summary>
    Private Sub pbWrite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbWrite.Click
        ' 書き込み
        Dim i As Short
        Dim j As Integer
        Dim sMsg As String
        Dim fs As New Scripting.FileSystemObject
        Dim f As Scripting.File
        Dim iTotal As Integer
        Dim iStr As Integer
        Dim Ret2 As Boolean

        '施設が1件でも登録されてる
        If GetOyaSisetuCount() = False Then
            Call MsgBox("施設情報が1件も登録されておりません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The file-list count is taken once and bounds the duplicate-name scan below.
        iTotal = filWrite.Items.Count
        'ファイル書き込み
        If VB.Right(fsPath, 1) = "\" Then
            fsFName = fsPath & tbFName.Text
        Else
            fsFName = fsPath & "\" & tbFName.Text
        End If
        ' .dsj付加確認
        iStr = InStr(tbFName.Text, ".")
        ' Without a dot, .dsj is appended, so "data" becomes "data.dsj". Otherwise any name not
        ' ending in dsj or DSJ loses everything from its first dot.
        If iStr = 0 Then
            fsFName = fsFName & ".dsj"
        Else
            If VB.Right(fsFName, 3) <> "dsj" And VB.Right(fsFName, 3) <> "DSJ" Then
                ' "data.txt" has its dot at 5 of 8, so 4 characters are cut and it becomes
                ' "data.dsj". "a.b.txt" loses ".b.txt" and becomes "a.dsj".
                fsFName = VB.Mid(fsFName, 1, Len(fsFName) - (Len(tbFName.Text) - iStr + 1)) & ".dsj"
            End If
        End If

        ' giInputFlg = 1 selects the .dsj export through DataOut.
        If giInputFlg = 1 Then

            ' The untouched pattern text or an empty box counts as no file name.
            If tbFName.Text = "*.dsj" Or tbFName.Text = "*.DSJ" Or tbFName.Text = "" Then
                ' Messageクラスを使用しないモジュールを使用するので定数プロシージャを使用 
                Call MsgBox("ファイル名を指定してください。", MsgBoxStyle.Exclamation, "ファイル指定")
                Exit Sub
            Else
                '        ファイル名存在チェック
                For j = 1 To iTotal
                    ' The match is against the file name of fsFName after the extension rule.
                    If StrComp(fs.GetFileName(fsFName), CStr(filWrite.Items(j - 1)), CompareMethod.Text) = 0 Then

                        ' On a name match the user chooses between overwrite and cancel. Yes
                        ' deletes the file, exports and closes the form; No writes nothing. Either
                        ' way the save prompt below is skipped.
                        If MsgBox("ファイルが存在しています。" & Chr(13) & "上書きしますか？", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "ファイル書き込み") = MsgBoxResult.Yes Then


                            Kill(fsFName)
                            DataOut()

                            Call Me.Close()
                        End If
                        Exit Sub
                    End If
                Next
                ' Reached only when no listed file matched the name; the form closes only after a
                ' confirmed export.
                If MsgBox("現在選択されているデータを" & Chr(13) & Chr(13) & """" & fsFName _
                            & """" & Chr(13) & Chr(13) & "に保存します。", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "ファイル書き込み") = MsgBoxResult.Yes Then
                    DataOut()
                    Call Me.Close()
                End If
            End If
        Else
            '    XMLファイル書込み
            If giChkCnt >= 2 Then
                ' XML output handles one entry only, so selecting two or more shows a message and
                ' closes the form.
                Call MsgBox("１工事のみ選択してください。", MsgBoxStyle.Exclamation, "選択工事数")
                Call Me.Close()
                Exit Sub
            End If
            ' 工事指示書を外クラーク施設に対応するファイルに変更
            'INDEX.XML
            If _opKojiKind_1.Checked = True Then
                ' Only for _opKojiKind_1, the DTD radio picks which template is copied over
                ' INDEX_C.XML in gsAppFPath.
                If _opDtd_0.Checked = True Then
                    f = fs.GetFile(gsAppFPath & "\INDEX_C04.XML")
                    f.Copy(gsAppFPath & "\INDEX_C.XML")
                ElseIf _opDtd_1.Checked = True Then
                    f = fs.GetFile(gsAppFPath & "\INDEX_C05.XML")
                    f.Copy(gsAppFPath & "\INDEX_C.XML")
                End If
            End If
            ' OTHRS.XML is replaced from the template for the chosen DTD whatever the kind.
            If _opDtd_0.Checked = True Then
                f = fs.GetFile(gsAppFPath & "\OTHRS04.XML")
                f.Copy(gsAppFPath & "\OTHRS.XML")

            ElseIf _opDtd_1.Checked = True Then

                f = fs.GetFile(gsAppFPath & "\OTHRS05.XML")
                f.Copy(gsAppFPath & "\OTHRS.XML")

            End If
            'dataの場合は、フォルダの判定を行わない。（フォルダ作成している為）

            Ret2 = True

            ' In this output mode XmlIndexCopy prepares the folder itself, so the index check is
            ' treated as passed. Ret2 = False also drops the later creation prompt.
            If opOutMode2.Checked Then
                'XMLフォルダ内に指定ファイルをコピー
                If XmlIndexCopy() = True Then
                    fiInfFlg = 1
                    Ret2 = False
                Else
                    Exit Sub
                End If
            End If

            ' Without the index file in the chosen folder, the message names the file and its
            ' kind, and nothing is written.
            If fiInfFlg = 0 Then
                sMsg = "次の工事管理ファイルが存在する電子納品フォルダを" & vbCrLf & _
                       "指定してください｡" & vbCrLf & vbCrLf & _
                       "・" & gsINDEX_XML & "（" & KojiTypeName(gsINDEX_XML) & "）"
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "作成フォルダ")
                Exit Sub
            End If

            ' gsINDE_DTD is set from DTDFile before the later checks and XmlOut.
            gsINDE_DTD = DTDFile(gsINDEX_XML, fsPath)

            sMsg = """" & fsPath & """" & vbCr & vbCr & "は「" & KojiTypeName(gsINDEX_XML) & "」の電子納品フォルダです。" & vbCr & vbCr & _
                   "上記フォルダに、選択工事の道路施設基本データを作成しますか？"
            ' Answering No stops before the combination and ledger checks run.
            If MsgBox(sMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "電子納品作成") = MsgBoxResult.No Then
                Exit Sub
            End If
            '工事結合チェック
            If XmlMultiChk() = 2 Then Exit Sub
            'データ種類別台帳総表整合チェック
            If ChkDaichoData() = False Then
                ' A failed ledger check opens the check form instead of writing.
                Show_frmDataOutCheck()
                Exit Sub
            End If
            ' i (a Short still 0 unless XmlExistCheck changes it) is passed in, and when the
            ' result is 1 it is handed on to XmlOut.
            fiExist = XmlExistCheck(i)
            Select Case fiExist

                ' Result 2 writes nothing and falls through to clear gCheckResult.
                Case 2

                Case 0 'フォルダが存在しない場合
                    ' Ret2 is True unless opOutMode2 prepared the folder, and only then is the
                    ' user asked before XmlOut(0).
                    If Ret2 = True Then
                        If MsgBox("現在選択されている工事を" & Chr(13) & Chr(13) & """" & fsPath _
                            & """" & Chr(13) & Chr(13) & "に作成します。", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "電子納品作成") = MsgBoxResult.Yes Then
                            XmlOut(0)
                            Me.Close()
                        End If
                    Else
                        XmlOut(0)
                        Call Me.Close()
                    End If

                Case 1 '存在する場合

                    ' The folder already exists, so XmlOut receives i and the form closes without
                    ' another prompt.
                    XmlOut(i)
                    Call Me.Close()

            End Select

        End If
        ' Reached only on paths without an early Exit Sub: the .dsj save prompt and the end of the
        ' XML Select.
        gCheckResult = Nothing

    End Sub

End Class
