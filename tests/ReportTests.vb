''' <summary>
''' The reports of 【3001】, printed from the top window's two buttons. The printer is not rebuilt:
''' the Excel stand-in writes the previewed workbook to the temporary folder, read back here.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Start deletes this file after the 工事 list opens and Preview deletes it once read, so a
    ''' workbook found here was written by the print under test; the last test relies on its
    ''' absence.
    ''' </summary>
    Private Shared ReadOnly PreviewFile As String = Path.Combine(Path.GetTempPath(), "f1-preview.xls")
    ''' <summary>
    ''' Indexed by the 工事区分Ｃ code, so codes 1 to 3 give 新設, 改良 and 撤去; Bridge looks up every code it
    ''' is given, so a code above 3 throws.
    ''' </summary>
    Private Shared ReadOnly Kubun As String() = {"", "新設", "改良", "撤去"}

    Private Shared Sub Koji(ByVal dir As String, ByVal no As String, ByVal name As String)
        TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO KOJI (工事名称, 工事番号, 工事年度, 発注者名, 請負会社名, 請負責任者名, 請負者電話番号) VALUES ('" & name & "', '" & no & "', '2024', '関東地方整備局', '山田建設', '山田太郎', '03-1234-5678')")
    End Sub

    ''' <summary>
    ''' Bridge n of a 工事 with kos superstructures of 工事区分 k2, each with spans spans that run
    ''' 新設, 改良, 撤去, …, stored as the entry save stores them (keys copied down, code and text).
    ''' </summary>
    Private Shared Sub Bridge(ByVal db As String, ByVal koji As String, ByVal n As Integer, ByVal k1 As Integer, ByVal k2 As Integer, ByVal kos As Integer, ByVal spans As Integer)
        ' The seven key columns shared by the bridge, its superstructures and their spans. 整理番号１
        ' is "2024000" & n, so n=1 gives 20240001. 附図対応番号 "B-n" is what the list shows in column
        ' B, for example B-1.
        Dim key As String = "'" & koji & "', 'D010', '0010', '1', '現道', '2024000" & n & "', 'B-" & n & "'"
        ' 百米標自 12.5 and 距離自 5 come out on the list as 12.5kp+05m. 橋長 40.5 and 幅員 20.25 reappear on
        ' the detail page.
        TestApp.Sql(db, "INSERT INTO D010橋梁 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 現旧区分, 整理番号１, 附図対応番号, 工事区分Ｃ, 工事区分, 名称, 市区町村Ｃ, 市区町村, 百米標自, 距離自, 橋長, 幅員, 架設年, 備考, 出力フラグ) VALUES (" & key & ", '" & k1 & "', '" & Kubun(k1) & "', '第" & n & "橋', '13101', '千代田区', 12.5, 5, 40.5, 20.25, 1990, '塗装塗替え', '0')")
        ' With kos=0 only the bridge row is written.
        For c As Integer = 1 To kos
            ' 整理番号２ is the fixed text "000" & c, so c=10 would give 00010. 径間数 equals the number
            ' of span rows inserted below.
            TestApp.Sql(db, "INSERT INTO D015橋梁上部工 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 現旧区分, 整理番号１, 附図対応番号, 整理番号２, 構造体番号, 工事区分Ｃ, 工事区分, 上部工形式, 径間数) VALUES (" & key & ", '000" & c & "', '" & c & "', '" & k2 & "', '" & Kubun(k2) & "', 'ＰＣ単純Ｔ桁橋', " & spans & ")")
            For m As Integer = 1 To spans
                ' Cycles the span codes: m=1 gives 1 新設, m=2 gives 2 改良, m=3 gives 3 撤去, and m=4
                ' gives 1 again.
                Dim k3 As Integer = (m - 1) Mod 3 + 1
                ' 径間番号 and 支間番号 are both m, and each 支間長 is 20.5.
                TestApp.Sql(db, "INSERT INTO D017橋梁径間 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 現旧区分, 整理番号１, 附図対応番号, 整理番号２, 整理番号３, 構造体番号, 径間番号, 支間番号, 支間長, 工事区分Ｃ, 工事区分) VALUES (" & key & ", '000" & c & "', '000" & m & "', '" & c & "', '" & m & "', '" & m & "', 20.5, '" & k3 & "', '" & Kubun(k3) & "')")
            Next
        Next
    End Sub

    ''' <summary>The top window and the 工事 list, as the program opens them.</summary>
    Private Shared Function Start(ByVal dir As String) As frmTop
        TestApp.Startup(dir)
        Dim top As frmTop = MyProject.Forms.frmTop
        top.Show()
        ' Opening the 工事 list creates frmMain, which the tests then take from MyProject.Forms.
        top.cbKouji.PerformClick()
        File.Delete(PreviewFile)
        Return top
    End Function

    ''' <summary>frmTyouyou2 for the checked 工事, with the reports ticked.</summary>
    Private Shared Sub Print2(ByVal top As frmTop, ByVal soukatu As Boolean, ByVal itiran As Boolean, ByVal kihon As Boolean)
        ' Registered before cbTyouyou2 is clicked, so the ticks and the print happen on the form
        ' that the click opens.
        Ui.Handlers("frmTyouyou2") = Sub(f)
                                         Dim t As frmTyouyou2 = DirectCast(f, frmTyouyou2)
                                         ' Mono raises CheckStateChanged, which the form handles, only for CheckState.
                                         t.Check1.CheckState = If(soukatu, CheckState.Checked, CheckState.Unchecked)
                                         t.Check2.CheckState = If(itiran, CheckState.Checked, CheckState.Unchecked)
                                         t.Check3.CheckState = If(kihon, CheckState.Checked, CheckState.Unchecked)
                                         t.Command1.PerformClick()
                                         ' cbBack is clicked only if the form is still shown after
                                         ' printing.
                                         If t.Visible Then t.cbBack.PerformClick()
                                     End Sub
        top.cbTyouyou2.PerformClick()
    End Sub

    Private Shared Function Preview() As NPOI.SS.UserModel.IWorkbook
        ' The bytes are read first, so the workbook keeps no hold on the file and it can be
        ' deleted at once.
        Dim wb As NPOI.SS.UserModel.IWorkbook = NPOI.SS.UserModel.WorkbookFactory.Create(New MemoryStream(File.ReadAllBytes(PreviewFile)))
        File.Delete(PreviewFile)
        Return wb
    End Function

    Private Shared Function Names(ByVal wb As NPOI.SS.UserModel.IWorkbook) As String
        ' Sheet names in workbook order, joined by commas, so the asserts also check the order of
        ' the sheets.
        Return String.Join(",", Enumerable.Range(0, wb.NumberOfSheets).Select(Function(i) wb.GetSheetName(i)))
    End Function

    ''' <summary>A row's written cells as "A5=… B5=…".</summary>
    Private Shared Function Line(ByVal wb As NPOI.SS.UserModel.IWorkbook, ByVal sheet As String, ByVal row As Integer) As String
        ' Rows are counted from 1, as in Excel, while GetRow takes a zero-based index.
        Dim r As NPOI.SS.UserModel.IRow = wb.GetSheet(sheet).GetRow(row - 1)
        ' A row never written gives "", which lets a test show that a page ends early.
        If r Is Nothing Then Return ""
        Dim fmt As New NPOI.SS.UserModel.DataFormatter()
        ' Cells that format to an empty value are left out, so only written cells appear, each as
        ' address=value.
        Return String.Join(" ", r.Cells.Where(Function(c) fmt.FormatCellValue(c) <> "").Select(Function(c) c.Address.ToString() & "=" & fmt.FormatCellValue(c)))
    End Function

    <Fact>
    Public Sub Tyouyou1PrintsTheSelectedKoujiWithItsTickedFacilities()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K001", "国道1号橋梁補修工事")
        Koji(dir, "K002", "国道2号橋梁新設工事")
        ' K001 gets bridge 1 (新設) with one 改良 superstructure and one 新設 span, and bridge 2 (改良)
        ' with neither. K002 gets one more bridge.
        Bridge(dir & "\施設情報.mdb", "K001", 1, 1, 2, 1, 1)
        Bridge(dir & "\施設情報.mdb", "K001", 2, 2, 0, 0, 0)
        Bridge(dir & "\施設情報.mdb", "K002", 1, 1, 1, 1, 1)
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        ' K002 is checked, K001 selected: this screen prints the selected one.
        main.DataGridView1.Item(0, 1).Value = True
        Ui.ClickCell(main.DataGridView1, 1, 0)
        Ui.Handlers("frmTyouyou1") = Sub(f)
                                         Dim t As frmTyouyou1 = DirectCast(f, frmTyouyou1)
                                         t.Check1.CheckState = CheckState.Checked
                                         t.Check2.CheckState = CheckState.Checked
                                         ' Ticks the second facility row, B-2, which is the only
                                         ' record given a detail page below.
                                         Ui.ClickCell(t.DataGridView1, 1, 1)
                                         t.Command1.PerformClick()
                                         If t.Visible Then t.cbBack.PerformClick()
                                     End Sub
        top.cbTyouyou1.PerformClick()

        Dim wb As NPOI.SS.UserModel.IWorkbook = Preview()
        ' One sheet of each report, each named with the suffix (2).
        Assert.Equal("総括表 (2),一覧表 (2),詳細表 (2)", Names(wb))
        Assert.Equal("B3=工事年度 C3=2024 E3=工事番号 F3=K001", Line(wb, "総括表 (2)", 3))
        Assert.Equal("B4=工事件名 C4=国道1号橋梁補修工事", Line(wb, "総括表 (2)", 4))
        Assert.Equal("B7=責任者名 C7=山田太郎 E7=TEL F7=03-1234-5678", Line(wb, "総括表 (2)", 7))
        ' Columns D, E and F count 新設, 改良 and 撤去, and G is the total. K001's bridges are one 新設
        ' and one 改良, giving D10=1, E10=1, G10=2.
        Assert.Equal("B10=橋梁 D10=1 E10=1 G10=2", Line(wb, "総括表 (2)", 10))
        Assert.Equal("B11=橋梁上部工 E11=1 G11=1", Line(wb, "総括表 (2)", 11))
        Assert.Equal("B12=橋梁径間 D12=1 G12=1", Line(wb, "総括表 (2)", 12))
        Assert.Equal("A2=2024年度 C2=工事名：国道1号橋梁補修工事 H2=  工事番号：K001", Line(wb, "一覧表 (2)", 2))
        ' The ○ marks the 工事区分 column, here D for 新設. The superstructure below lands in E (改良) and
        ' its span in D (新設).
        Assert.Equal("A5=橋梁 B5=B-1 C5=第1橋 D5=○ G5=10 H5=現道 I5=12.5kp+05m", Line(wb, "一覧表 (2)", 5))
        Assert.Equal("A6=橋梁上部工 B6=B-1 E6=○ G6=10 H6=現道", Line(wb, "一覧表 (2)", 6))
        Assert.Equal("A7=橋梁径間 B7=B-1 D7=○ G7=10 H7=現道", Line(wb, "一覧表 (2)", 7))
        Assert.Equal("A8=橋梁 B8=B-2 C8=第2橋 E8=○ G8=10 H8=現道 I8=12.5kp+05m", Line(wb, "一覧表 (2)", 8))
        ' Only the ticked bridge, which has no superstructure, gets a detail page.
        Assert.Equal("A2=2024年度 B2=工事名：国道1号橋梁補修工事 D2= 工事番号：K001", Line(wb, "詳細表 (2)", 2))
        ' The code and text of the 工事区分 are printed together.
        Assert.Equal("A8=4 B8=工事区分 C8=2  改良", Line(wb, "詳細表 (2)", 8))
        Assert.Equal("A9=5 B9=名称 C9=第2橋", Line(wb, "詳細表 (2)", 9))
        Assert.Equal("A13=9 B13=橋長 C13=40.5 D13=m", Line(wb, "詳細表 (2)", 13))
        Assert.Equal("A16=12 B16=備考 C16=塗装塗替え", Line(wb, "詳細表 (2)", 16))
        ' The checked list is the 工事 list's again.
        Assert.Equal(1, giChkCnt)
        Assert.Equal("K002", gsKoji_no(0))
        ' Only the confirmation was shown, so no error message was raised.
        Assert.Equal({"印刷プレビューを表示します。よろしいですか？"}, Ui.Messages)
        main.Close()
        top.Dispose()
    End Sub

    <Fact>
    Public Sub Tyouyou2PrintsEveryCheckedKouji()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K001", "国道1号橋梁補修工事")
        Koji(dir, "K002", "国道2号橋梁新設工事")
        ' K001's bridge is 撤去, giving F10=1. K002 has one 新設 superstructure with two spans, 新設 and
        ' 改良, giving D12=1, E12=1, G12=2.
        Bridge(dir & "\施設情報.mdb", "K001", 1, 3, 2, 1, 1)
        Bridge(dir & "\施設情報.mdb", "K002", 1, 1, 1, 1, 2)
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.DataGridView1.Item(0, 0).Value = True
        main.DataGridView1.Item(0, 1).Value = True
        Print2(top, True, True, True)

        Dim wb As NPOI.SS.UserModel.IWorkbook = Preview()
        ' All summaries come first, then all lists, then the details. K001 has 3 records, on
        ' detail sheets (2) to (4), and K002 has 4, on sheets (5) to (8).
        Assert.Equal("総括表 (2),総括表 (3),一覧表 (2),一覧表 (3),詳細表 (2),詳細表 (3),詳細表 (4),詳細表 (5),詳細表 (6),詳細表 (7),詳細表 (8)", Names(wb))
        Assert.Equal("B3=工事年度 C3=2024 E3=工事番号 F3=K001", Line(wb, "総括表 (2)", 3))
        Assert.Equal("B10=橋梁 F10=1 G10=1", Line(wb, "総括表 (2)", 10))
        Assert.Equal("B3=工事年度 C3=2024 E3=工事番号 F3=K002", Line(wb, "総括表 (3)", 3))
        Assert.Equal("B12=橋梁径間 D12=1 E12=1 G12=2", Line(wb, "総括表 (3)", 12))
        Assert.Equal("A5=橋梁 B5=B-1 C5=第1橋 F5=○ G5=10 H5=現道 I5=12.5kp+05m", Line(wb, "一覧表 (2)", 5))
        Assert.Equal("A2=2024年度 C2=工事名：国道2号橋梁新設工事 H2=  工事番号：K002", Line(wb, "一覧表 (3)", 2))
        Assert.Equal("A8=橋梁径間 B8=B-1 E8=○ G8=10 H8=現道", Line(wb, "一覧表 (3)", 8))
        ' Each record on its own page, parent, child, grandchildren, each page under its 工事.
        Assert.Equal("A9=5 B9=名称 C9=第1橋", Line(wb, "詳細表 (2)", 9))
        Assert.Equal("A8=4 B8=径間数 C8=1 D8=径間", Line(wb, "詳細表 (3)", 8))
        Assert.Equal("A7=3 B7=支間長 C7=20.5 D7=m", Line(wb, "詳細表 (4)", 7))
        Assert.Equal("A2=2024年度 B2=工事名：国道2号橋梁新設工事 D2= 工事番号：K002", Line(wb, "詳細表 (8)", 2))
        ' Sheet (8) is K002's second span, whose code 2 gives 改良.
        Assert.Equal("A8=4 B8=工事区分 C8=2  改良", Line(wb, "詳細表 (8)", 8))
        main.Close()
        top.Dispose()
    End Sub

    <Fact>
    Public Sub ListRunsOnPast38LinesAndEveryRecordGetsADetailPage()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K001", "国道1号橋梁補修工事")
        ' 3 bridges of 1 + 3 x (1 + 3) lines: 39 list lines, 39 records.
        For n As Integer = 1 To 3
            ' Each bridge is 新設, with three 改良 superstructures and three spans each. That makes 13
            ' lines per bridge and 39 in all.
            Bridge(dir & "\施設情報.mdb", "K001", n, 1, 2, 3, 3)
        Next
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.DataGridView1.Item(0, 0).Value = True
        Print2(top, False, True, True)

        Dim wb As NPOI.SS.UserModel.IWorkbook = Preview()
        ' Two list sheets and one detail sheet per record. The summary is not ticked, so it adds
        ' no sheet.
        Assert.Equal(2 + 39, wb.NumberOfSheets)
        ' List lines start at row 5, so row 42 is the 38th line, which is the second span of B-3's
        ' last superstructure (改良, column E).
        Assert.Equal("A42=橋梁径間 B42=B-3 E42=○ G42=10 H42=現道", Line(wb, "一覧表 (2)", 42))
        ' The 39th line starts the next list sheet at row 5. It is the third span (撤去, F), and
        ' nothing follows it.
        Assert.Equal("A5=橋梁径間 B5=B-3 F5=○ G5=10 H5=現道", Line(wb, "一覧表 (3)", 5))
        Assert.Equal("", Line(wb, "一覧表 (3)", 6))
        Assert.Equal("A2=2024年度 B2=工事名：国道1号橋梁補修工事 D2= 工事番号：K001", Line(wb, "詳細表 (40)", 2))
        ' Detail sheet (40) is the 39th record, the last span, with code 3.
        Assert.Equal("A8=4 B8=工事区分 C8=3  撤去", Line(wb, "詳細表 (40)", 8))
        main.Close()
        top.Dispose()
    End Sub

    <Fact>
    Public Sub DetailMarksTheItemsThatDifferFromTheHistory()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K001", "国道1号橋梁補修工事")
        Bridge(dir & "\施設情報.mdb", "K001", 1, 2, 2, 1, 1)
        ' Before the work: another length, no distance, the name in full-width digits, 2 spans.
        Bridge(dir & "\既存データ履歴.mdb", "K001", 1, 2, 2, 1, 1)
        ' The history now differs in 橋長 (38 against 40.5), in 距離自 (NULL against 5) and in 名称,
        ' where only the digit's width differs.
        TestApp.Sql(dir & "\既存データ履歴.mdb", "UPDATE D010橋梁 SET 橋長 = 38, 距離自 = NULL, 名称 = '第１橋'")
        TestApp.Sql(dir & "\既存データ履歴.mdb", "UPDATE D015橋梁上部工 SET 径間数 = 2")
        ' The span's code item named otherwise than its column.
        TestApp.Sql(dir & "\83_ﾊﾟﾗﾒｰﾀ_施設情報業者.mdb", "UPDATE komoku SET 入力時項目名 = '径間工事区分（コード）' WHERE ＤＢ表名 = 'D017橋梁径間' AND ＤＢ項目名 = '工事区分Ｃ'")
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.DataGridView1.Item(0, 0).Value = True
        Print2(top, False, False, True)

        Dim wb As NPOI.SS.UserModel.IWorkbook = Preview()
        ' No star appears, so the full-width digit in the history name does not count as a
        ' difference.
        Assert.Equal("A9=5 B9=名称 C9=第1橋", Line(wb, "詳細表 (2)", 9))
        ' A * after the label marks an item that differs from the history, here a null history
        ' value against 5.
        Assert.Equal("A12=8 B12=距離（自） * C12=5 D12=m", Line(wb, "詳細表 (2)", 12))
        Assert.Equal("A13=9 B13=橋長 * C13=40.5 D13=m", Line(wb, "詳細表 (2)", 13))
        ' 幅員 is the same in both databases, so it gets no star.
        Assert.Equal("A14=10 B14=幅員 C14=20.25 D14=m", Line(wb, "詳細表 (2)", 14))
        Assert.Equal("A8=4 B8=径間数 * C8=1 D8=径間", Line(wb, "詳細表 (3)", 8))
        Assert.Equal("A7=3 B7=支間長 C7=20.5 D7=m", Line(wb, "詳細表 (4)", 7))
        ' The label is the renamed item, shown without its （コード） part.
        Assert.Equal("A8=4 B8=径間工事区分 C8=1  新設", Line(wb, "詳細表 (4)", 8))
        main.Close()
        top.Dispose()
    End Sub

    <Fact>
    Public Sub ListChildRowAfterGrandchildrenKeepsItsOwnColumns()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K001", "国道1号橋梁補修工事")
        Bridge(dir & "\施設情報.mdb", "K001", 1, 1, 2, 2, 1)
        ' A superstructure table with a 名称 column, which the span table lacks.
        TestApp.Sql(dir & "\施設情報.mdb", "ALTER TABLE D015橋梁上部工 ADD COLUMN 名称 TEXT")
        For c As Integer = 1 To 2
            TestApp.Sql(dir & "\施設情報.mdb", "UPDATE D015橋梁上部工 SET 名称 = '上部工" & c & "' WHERE 構造体番号 = '" & c & "'")
        Next
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.DataGridView1.Item(0, 0).Value = True
        Print2(top, False, True, False)

        Dim wb As NPOI.SS.UserModel.IWorkbook = Preview()
        Assert.Equal("A6=橋梁上部工 B6=B-1 C6=上部工1 E6=○ G6=10 H6=現道", Line(wb, "一覧表 (2)", 6))
        Assert.Equal("A7=橋梁径間 B7=B-1 D7=○ G7=10 H7=現道", Line(wb, "一覧表 (2)", 7))
        ' The second superstructure follows its predecessor's span, yet it still prints its own
        ' name in column C.
        Assert.Equal("A8=橋梁上部工 B8=B-1 C8=上部工2 E8=○ G8=10 H8=現道", Line(wb, "一覧表 (2)", 8))
        main.Close()
        top.Dispose()
    End Sub

    <Fact>
    Public Sub NoReportMadeEndsInThePrintError()
        Dim dir As String = TestApp.Init()
        Koji(dir, "K003", "歩道橋工事")
        Dim top As frmTop = Start(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.DataGridView1.Item(0, 0).Value = True
        ' The 工事 has no facility, so the detail report makes no page.
        Print2(top, False, False, True)

        Assert.StartsWith("帳票印刷エラーが発生しました。", Ui.Messages.Last())
        ' No preview workbook was written.
        Assert.False(File.Exists(PreviewFile))
        main.Close()
        top.Dispose()
    End Sub
End Class
