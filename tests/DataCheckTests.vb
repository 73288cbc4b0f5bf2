''' <summary>
''' The data check 【2101】 on a 工事 with bridges saved as the entry screen saves them. The ledger
''' mode opens Err_log.txt with xdg-open; a stand-in first on PATH notes the file instead.
''' </summary>
Public Class DataCheckTests
    Implements IDisposable

    ''' <summary>
    ''' The PATH seen when the instance is built. Dispose puts it back, because the change made in
    ''' New is process-wide and would otherwise reach every later test and child process.
    ''' </summary>
    Private ReadOnly mPath As String = Environment.GetEnvironmentVariable("PATH")
    ''' <summary>
    ''' Each instance gets its own temp folder, named with a 32-digit GUID, so no two instances
    ''' share the script or the file it writes.
    ''' </summary>
    Private ReadOnly mOpener As String = Path.Combine(Path.GetTempPath(), "shisetu-open-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mOpener)
        ' Writes a /bin/sh script named xdg-open that echoes its first argument into the file
        ' opened beside it. The lines are joined with vbLf because a CR after the shebang path
        ' would leave the interpreter name unresolvable.
        File.WriteAllText(mOpener & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > " & mOpener & "/opened" & vbLf)
        ' WaitForExit makes sure the script is executable before PATH points at it.
        Process.Start("chmod", "+x " & mOpener & "/xdg-open").WaitForExit()
        ' The folder goes before every other PATH entry, so a lookup of xdg-open by name finds
        ' this script first.
        Environment.SetEnvironmentVariable("PATH", mOpener & ":" & mPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", mPath)
        ' The folder is deleted recursively after PATH is restored, so the script and its opened
        ' file go with it.
        Directory.Delete(mOpener, True)
    End Sub

    ''' <summary>
    ''' Builds the INSERT by concatenation. name arrives already quoted or as NULL, so a missing 名称
    ''' can be stored, and length and width are spliced in as SQL numbers. 附図対応番号 is B- followed by
    ''' seiri from its eighth character on: "20240003" gives B-3.
    ''' </summary>
    Private Shared Function Bridge(ByVal seiri As String, ByVal name As String, ByVal city As String, ByVal length As String, ByVal width As String) As String
        Return "INSERT INTO D010橋梁 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 整理番号１, 現旧区分, 附図対応番号, 工事区分Ｃ, 工事区分, 名称, 市区町村Ｃ, 百米標自, 距離自, 橋長, 幅員, 架設年, 備考) " &
               "VALUES ('K100', 'D010', '0001', '1', '" & seiri & "', '現道', 'B-" & seiri.Substring(7) & "', '1', '新設', " & name & ", '" & city & "', 12.3, 50, " & length & ", " & width & ", 1999, 'なし')"
    End Function

    ''' <summary>
    ''' The 工事 K100 with 第一橋 (clean; its 名称 differs from the existing data), a bridge without
    ''' 名称 and 第三橋 whose 橋長 has too many digits.
    ''' </summary>
    Private Shared Function ThreeBridges(Optional ByVal iniEdit As Action(Of IniAccess) = Nothing) As String
        ' iniEdit changes the ini before start-up; the second test uses it to turn 道路台帳機能 off.
        Dim dir As String = TestApp.Init(iniEdit)
        TestApp.Startup(dir)
        TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO KOJI (工事名称, 工事番号, 工事年度, 請負会社名, 請負責任者名, 請負者電話番号) VALUES ('国道1号橋梁補修工事', 'K100', '2024', '道路建設株式会社', '山田太郎', '03-1234-5678')")
        TestApp.Sql(dir & "\施設情報.mdb", Bridge("20240001", "'第一橋'", "13101", "25.5", "7.25"))
        TestApp.Sql(dir & "\施設情報.mdb", Bridge("20240002", "NULL", "13102", "30", "8.5"))
        TestApp.Sql(dir & "\施設情報.mdb", Bridge("20240003", "'第三橋'", "13103", "123456.5", "9"))
        ' The history DB holds bridge 20240001 under another 名称. The check therefore finds that
        ' name changed and greys its cell, but writes no log or CSV line for it.
        TestApp.Sql(dir & "\既存データ履歴.mdb", Bridge("20240001", "'旧第一橋'", "13101", "25.5", "7.25"))
        ' Every result file the tests assert on is read from this folder.
        Directory.CreateDirectory(dir & "/out")
        Return dir
    End Function

    ''' <summary>
    ''' Selects the 工事 in the list and opens the check as the top window does; the table row is
    ''' ticked as a click ticks it.
    ''' </summary>
    Private Shared Function Open() As frmDataCheckDisp
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' Clicking column 1 of row 0 selects the first 工事 in the list.
        Ui.ClickCell(main.DataGridView1, 1, 0)
        Dim f As frmDataCheckDisp = MyProject.Forms.frmDataCheckDisp
        f.Show()
        ' Column 0 is the tick; the first test asserts that this click left it True.
        Ui.ClickCell(f.DataGridView1, 0, 0)
        Return f
    End Function

    ''' <summary>Runs the check into the folder, as the folder button would have filled it in.</summary>
    Private Shared Sub Run(ByVal f As frmDataCheckDisp, ByVal dir As String, ByVal answer As DialogResult)
        f.txtOutPath.Text = dir & "/out"
        ' Ui.Answer is the reply to the question the run asks. After the second test's No rerun,
        ' Error.csv still has its old lines; after the third test's Yes rerun it holds the new
        ' run's lines alone.
        Ui.Answer = answer
        f.pbRun.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the .xls with NPOI's HSSF reader and finds the cell on sheet 01橋梁. It returns "" when
    ''' the cell has no fill; otherwise it returns the R,G,B of the fill's foreground colour looked
    ''' up in the workbook palette, e.g. "255,255,0" for the missing 名称.
    ''' </summary>
    Private Shared Function Fill(ByVal file As String, ByVal cell As String) As String
        Using s As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook(s)
            ' CellReference turns "B9" into zero-based row 8, column 1.
            Dim ref As New NPOI.SS.Util.CellReference(cell)
            Dim style As NPOI.SS.UserModel.ICellStyle = book.GetSheet("01橋梁").GetRow(ref.Row).GetCell(ref.Col).CellStyle
            If style.FillPattern = NPOI.SS.UserModel.FillPattern.NoFill Then Return ""
            Return String.Join(",", book.GetCustomPalette().GetColor(style.FillForegroundColor).RGB)
        End Using
    End Function

    Private Shared Function Koshu(ByVal dir As String) As String
        ' The check records a date and an error flag on the 工事's koshu row. They come back as
        ' "yyyy/MM/dd flag", where the flag is 1 after a run that found errors and 0 after a clean
        ' one.
        Dim rs As DAO.Recordset = TestApp.Sql(dir & "\施設情報.mdb", "SELECT チェック日付, エラー有無フラグ FROM koshu WHERE 工事番号 = 'K100'")
        Return CDate(rs.Fields(0).Value).ToString("yyyy/MM/dd") & " " & CStr(rs.Fields(1).Value)
    End Function

    ''' <summary>
    ''' Evaluated once, when the class is first used; the first line of every expected log and CSV
    ''' is this date.
    ''' </summary>
    Private Shared ReadOnly Day As String = Today.ToString("yyyy/MM/dd")

    <Fact>
    Public Sub LedgerModeColoursTheFaultsInEachBridgesLedgerAndOpensTheLog()
        Dim dir As String = ThreeBridges()
        Dim f As frmDataCheckDisp = Open()
        Assert.Equal(True, f.DataGridView1(0, 0).FormattedValue)
        ' A run with no output path given shows a demand for a folder, which is the only message
        ' recorded so far.
        f.pbRun.PerformClick()
        Assert.Equal("チェック結果出力先が指定されておりません。", Ui.Messages.Single())

        Run(f, dir, DialogResult.Yes)

        ' After the date line, the log has one line per error, each naming the ledger book and
        ' sheet to look at. Bridge 20240001's changed 名称 gives no line.
        Assert.Equal({Day,
                      "D010橋梁の名称項目が未入力です。 道路台帳（D010橋梁20240002.XLS 01橋梁）を参照してください。",
                      "D010橋梁の橋長項目の桁数がオーバーしています。 道路台帳（D010橋梁20240003.XLS 01橋梁）を参照してください。"},
                     File.ReadAllLines(dir & "/out/Err_log.txt"))
        ' Error.csv has the same date line, then, for each error in the log's order: table, quoted
        ' key, error kind and item.
        Assert.Equal({Day,
                      "D010橋梁,'???00011?20240002S',未入力エラー,名称",
                      "D010橋梁,'???00011?20240003S',桁数エラー,橋長"},
                     File.ReadAllLines(dir & "/out/Error.csv"))
        ' Grey is the changed 名称, yellow the missing one, red the long 橋長 (nearest .xls colours).
        Assert.Equal("192,192,192", Fill(dir & "/out/D010橋梁20240001.XLS", "B9"))
        ' B12 is the 橋長 row: 20240001's 25.5 fits, so it has no fill, while B12 in 20240003's book
        ' is red.
        Assert.Equal("", Fill(dir & "/out/D010橋梁20240001.XLS", "B12"))
        Assert.Equal("255,255,0", Fill(dir & "/out/D010橋梁20240002.XLS", "B9"))
        Assert.Equal("", Fill(dir & "/out/D010橋梁20240003.XLS", "B9"))
        Assert.Equal("255,128,128", Fill(dir & "/out/D010橋梁20240003.XLS", "B12"))
        Assert.True(File.Exists(dir & "/out/DIALOG.xls"))

        Assert.Equal("指定された工種にエラーが発生しております。詳しくはERR_LOGを参照してください。", Ui.Messages.Last())
        Dim opened As String = mOpener & "/opened"
        ' xdg-open runs as a process of its own and may finish after the click returns, so the
        ' file is polled up to 50 times at 100 ms, about five seconds.
        For i As Integer = 1 To 50
            If File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(dir & "/out/Err_log.txt", File.ReadAllText(opened).Trim())
        Assert.Equal(Day & " 1", Koshu(dir))
        ' The list's column 2 shows the check date and × for a 工事 with errors.
        Assert.Equal(Day & " ×", f.DataGridView1(2, 0).Value)
        ' After the run the run button is disabled and the top window is enabled again.
        Assert.False(f.pbRun.Enabled)
        Assert.True(MyProject.Forms.frmMain.Enabled)
        f.Close()
        MyProject.Forms.frmMain.Close()
    End Sub

    <Fact>
    Public Sub WithoutTheLedgerTheResultDialogCountsTheFaultsAndACleanRunSaysSo()
        ' With 道路台帳機能 OFF, no ledger books are written and the error counts appear in frmChkDlg
        ' instead.
        Dim dir As String = ThreeBridges(Sub(ini) ini.SetProfile("Mode", "道路台帳機能", "OFF"))
        Dim rows As New List(Of String)
        Dim label As String = ""
        ' Ui.Handlers runs this when a form named frmChkDlg is shown. It keeps the label text and
        ' each row's cells joined by spaces, then closes the dialog so the run can go on.
        Ui.Handlers("frmChkDlg") = Sub(d)
                                       Dim c As frmChkDlg = DirectCast(d, frmChkDlg)
                                       label = c.Label1.Text
                                       For Each r As DataGridViewRow In c.DataGridView1.Rows
                                           rows.Add(String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(x) CStr(x.Value))))
                                       Next
                                       c.Close()
                                   End Sub
        ' 第一橋 has two 上部工, the second with a 工事区分Ｃ off its list.
        For Each part As String In {"'0001','1','2'", "'0002','2','7'"}
            ' The third value of each part is its 工事区分Ｃ: '2' for the first and the off-list '7'
            ' for the second. They are inserted before Open, so the check sees both.
            TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO D015橋梁上部工 VALUES ('K100','D010','0001','1','20240001','現道','B-1'," & part & ",'改良','鋼アーチ',2,'03','関東地方整備局','12','東京国道事務所','05','品川出張所','2024-04-01','2024-04-02',NULL)")
        Next
        ' The bridges' tick ticks their parts too.
        Dim f As frmDataCheckDisp = Open()
        Run(f, dir, DialogResult.Yes)

        ' There is one row per table, with counts in the order 未入力, オフコード, 桁数, タイプ. D010 has a
        ' missing 名称 and a long 橋長, giving 1 0 1 0; D015 has one off-code 工事区分Ｃ, giving 0 1 0 0.
        Assert.Equal({"D010 橋梁 1 0 1 0", "D015 橋梁 0 1 0 0"}, rows)
        ' The label ends in the CSV path, which the form joins to the folder with a backslash.
        Assert.EndsWith("/out\Error.csv", label)
        Assert.Equal({Day,
                      "D010橋梁,'???00011?20240002S',未入力エラー,名称",
                      "D010橋梁,'???00011?20240003S',桁数エラー,橋長",
                      "D015橋梁上部工,'???00011?202400010002',オフコードエラー,工事区分Ｃ"},
                     File.ReadAllLines(dir & "/out/Error.csv"))
        ' Without ledger mode, no .XLS books are written into the folder.
        Assert.Empty(Directory.GetFiles(dir & "/out", "*.XLS"))
        Assert.Equal(Day & " 1", Koshu(dir))

        ' Mended, and checked again keeping the old logs (No).
        TestApp.Sql(dir & "\施設情報.mdb", "UPDATE D010橋梁 SET 名称 = '第二橋' WHERE 整理番号１ = '20240002'")
        TestApp.Sql(dir & "\施設情報.mdb", "UPDATE D010橋梁 SET 橋長 = 45.5 WHERE 整理番号１ = '20240003'")
        TestApp.Sql(dir & "\施設情報.mdb", "UPDATE D015橋梁上部工 SET 工事区分Ｃ = '2'")
        ' This handler only records "shown", so the assertion below proves the dialog did not
        ' appear.
        Ui.Handlers("frmChkDlg") = Sub(d)
                                       rows.Add("shown")
                                       d.Close()
                                   End Sub
        ' The tick is clicked again before the second run, since the first run left the run button
        ' disabled.
        Ui.ClickCell(f.DataGridView1, 0, 0)
        Run(f, dir, DialogResult.No)

        ' A clean run ends with this message instead of the dialog.
        Assert.Equal("指定された工種にエラーはありませんでした。", Ui.Messages.Last())
        Assert.DoesNotContain("shown", rows)
        ' Answering No kept the first run's Error.csv: the date and three error lines.
        Assert.Equal(4, File.ReadAllLines(dir & "/out/Error.csv").Length)
        Assert.Equal(Day & " 0", Koshu(dir))
        f.Close()
        MyProject.Forms.frmMain.Close()
    End Sub

    <Fact>
    Public Sub EachErrorKindIsReportedInBothModes()
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO KOJI (工事名称, 工事番号, 工事年度) VALUES ('国道1号橋梁補修工事', 'K100', '2024')")
        ' No 名称, a 市区町村 code not in the list, a 橋長 too long, and a 備考 that is no number where the
        ' parameter DB takes it for one.
        TestApp.Sql(gprDBName, "UPDATE komoku SET 項目実際タイプ = '9' WHERE 表番号 = 'D010' AND ＤＢ項目名 = '備考'")
        ' One bridge carries all four errors: a NULL 名称, the city code 99999 and 橋長 123456.5,
        ' besides 備考.
        TestApp.Sql(dir & "\施設情報.mdb", Bridge("20240004", "NULL", "99999", "123456.5", "9"))
        Directory.CreateDirectory(dir & "/out")
        Dim f As frmDataCheckDisp = Open()
        Run(f, dir, DialogResult.Yes)

        Dim ledger As String = dir & "/out/D010橋梁20240004.XLS"
        ' Each error kind gets its own fill: yellow for missing (B9), light green for the off-code
        ' city (C10), red for too many digits (B12) and light blue for the type (B15).
        Assert.Equal("255,255,0", Fill(ledger, "B9"))
        Assert.Equal("204,255,204", Fill(ledger, "C10"))
        Assert.Equal("255,128,128", Fill(ledger, "B12"))
        Assert.Equal("153,204,255", Fill(ledger, "B15"))
        Dim csv As String() = {Day,
                               "D010橋梁,'???00011?20240004S',未入力エラー,名称",
                               "D010橋梁,'???00011?20240004S',オフコードエラー,市区町村Ｃ",
                               "D010橋梁,'???00011?20240004S',桁数エラー,橋長",
                               "D010橋梁,'???00011?20240004S',タイプエラー,備考"}
        Assert.Equal(csv, File.ReadAllLines(dir & "/out/Error.csv"))
        ' These are the log's error lines cut at their first space, which drops the ledger
        ' reference that follows.
        Assert.Equal({"D010橋梁の名称項目が未入力です。",
                      "D010橋梁の市区町村Ｃ項目がオフコードエラーです。",
                      "D010橋梁の橋長項目の桁数がオーバーしています。",
                      "D010橋梁の備考項目の入力が標記形式と違います。"},
                     File.ReadAllLines(dir & "/out/Err_log.txt").Skip(1).Select(Function(l) l.Substring(0, l.IndexOf(" "))))

        ' As a start with 道路台帳機能 = OFF would leave it.
        gblnDaichouFlg = False
        Dim rows As New List(Of String)
        Ui.Handlers("frmChkDlg") = Sub(d)
                                       For Each r As DataGridViewRow In DirectCast(d, frmChkDlg).DataGridView1.Rows
                                           rows.Add(String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(x) CStr(x.Value))))
                                       Next
                                       d.Close()
                                   End Sub
        Ui.ClickCell(f.DataGridView1, 0, 0)
        Run(f, dir, DialogResult.Yes)

        ' Without the ledger, the same bridge counts one error of each kind.
        Assert.Equal({"D010 橋梁 1 1 1 1"}, rows)
        ' Answering Yes replaced Error.csv with identical lines, so both modes report the same
        ' errors.
        Assert.Equal(csv, File.ReadAllLines(dir & "/out/Error.csv"))
        f.Close()
        MyProject.Forms.frmMain.Close()
    End Sub
End Class
