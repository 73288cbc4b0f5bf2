Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Public Class LedgerTests
    Private Const Office As String = "地建Ｃ, 地建, 事務所Ｃ, 事務所, 出張所Ｃ, 出張所, 初期登録日付, 修正日付"
    Private Const OfficeValues As String = "'03', '関東地方整備局', '12', '東京国道事務所', '05', '品川出張所', '2024-05-01', '2024-05-02'"

    ''' <summary>
    ''' A 工事 with two bridges, every item the ledger maps filled in as the entry screens save
    ''' them: the first with a superstructure, its span and a drawing (its picture in TEMP), the
    ''' second with four superstructures and six spans, more than a ledger page holds. The ledger
    ''' folder dir\out is the one remembered for output and read.
    ''' </summary>
    Private Shared Function Setup() As String
        Dim dir As String = TestApp.Init()
        Directory.CreateDirectory(dir & "/out")
        Dim ini As New IniAccess(dir & "\Sisetu.ini", 255)
        ini.SetProfile("Daichou", "Daichou_Out_Path", dir & "/out")
        ini.SetProfile("Daichou", "Daichou_In_Path", dir & "/out")
        TestApp.Startup(dir)
        Dim db As String = dir & "\施設情報.mdb"
        TestApp.Sql(db, "INSERT INTO KOJI (工事名称, 工事番号, 工事年度, 発注者名, 請負会社名, 請負責任者名, 請負者電話番号, 供用未供用) VALUES ('国道1号橋梁補修工事', 'K001', '2024', '関東地方整備局', '道路建設株式会社', '山田太郎', '03-1234-5678', '未供用')")
        Bridge(db, "0001", "20240001", "'A01'", "日本橋", {1})
        Bridge(db, "0015", "20240002", "NULL", "八ツ山橋", {3, 1, 1, 1})
        TestApp.Sql(db, "INSERT INTO D01A橋梁図面類 (工事番号, 路線, 現旧区分Ｃ, 整理番号１, 現旧区分, 附図対応番号, 工種番号, 整理番号２, 工事区分Ｃ, 工事区分, 図面種別Ｃ, 図面種別, 図面名称, 施設名称, 表示出力順, 作成年月, 図面サイズ, ファイル名, 図面媒体名称, " & Office & ") VALUES ('K001', '0001', '1', '20240001', '現道', 'A01', 'D010', '0001', '1', '新設', '401', '一般図', '日本橋一般図', '日本橋', '1', '202404', 'A3', 'Z0001.JPG', '電子', " & OfficeValues & ")")
        Directory.CreateDirectory(dir & "/TEMP/K001/D010/A01202400011")
        Using picture As New System.Drawing.Bitmap(40, 30)
            picture.Save(dir & "/TEMP/K001/D010/A01202400011/Z0001.JPG", System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return dir
    End Function

    ''' <summary>A bridge, its superstructures (the i-th with spans(i - 1) spans) and their spans.</summary>
    Private Shared Sub Bridge(ByVal db As String, ByVal rosen As String, ByVal seiri1 As String, ByVal fuzu As String, ByVal name As String, ByVal spans As Integer())
        Dim key As String = "'K001', '" & rosen & "', '1', '" & seiri1 & "', '現道', " & fuzu & ", 'D010', " & OfficeValues
        Dim cols As String = "工事番号, 路線, 現旧区分Ｃ, 整理番号１, 現旧区分, 附図対応番号, 工種番号, " & Office
        TestApp.Sql(db, "INSERT INTO D010橋梁 (" & cols & ", 工事区分Ｃ, 工事区分, 名称, 市区町村Ｃ, 市区町村, 百米標自, 距離自, 橋長, 幅員, 架設年, 備考, 出力フラグ) VALUES (" &
                    key & ", '1', '新設', '" & name & "', '13101', '千代田区', 12.3, 45, 49.5, 27.25, 1911, '石造二連アーチ橋を鋼桁で架け替えた橋で歩道を含む', '0')")
        For i As Integer = 1 To spans.Length
            TestApp.Sql(db, "INSERT INTO D015橋梁上部工 (" & cols & ", 整理番号２, 構造体番号, 工事区分Ｃ, 工事区分, 上部工形式, 径間数) VALUES (" &
                        key & ", '000" & i & "', '" & i & "', '2', '改良', '鋼I桁', " & spans(i - 1) & ")")
            For j As Integer = 1 To spans(i - 1)
                TestApp.Sql(db, "INSERT INTO D017橋梁径間 (" & cols & ", 整理番号２, 整理番号３, 構造体番号, 径間番号, 支間番号, 支間長, 工事区分Ｃ, 工事区分) VALUES (" &
                            key & ", '000" & i & "', '000" & j & "', '" & i & "', '" & j & "', '1', 16.5, '3', '撤去')")
            Next
        Next
    End Sub

    ''' <summary>Every row of the facility tables, a line each.</summary>
    Private Shared Function Rows(ByVal dir As String) As List(Of String)
        Dim lines As New List(Of String)
        For Each t As String In {"D010橋梁", "D015橋梁上部工", "D017橋梁径間", "D01A橋梁図面類"}
            Dim rs As DAO.Recordset = TestApp.Sql(dir & "\施設情報.mdb", "SELECT * FROM [" & t & "] ORDER BY 整理番号１, 整理番号２, 整理番号３")
            Do Until rs.EOF
                Dim line As String = t
                For f As Integer = 0 To rs.Fields.Count - 1
                    line &= "|" & Convert.ToString(rs.Fields(f).Value)
                Next
                lines.Add(line)
                rs.MoveNext()
            Loop
        Next
        Return lines
    End Function

    ''' <summary>The 工事 selected in its list and all its bridges output from 道路台帳出力.</summary>
    Private Shared Sub Output()
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 0)
        Ui.Handlers("frmDaichouOut") = Sub(f) DirectCast(f, frmDaichouOut).pbRun.PerformClick()
        Dim sel As frmShisetuSelect2 = MyProject.Forms.frmShisetuSelect2
        sel.Show()
        sel.cbAllSelect.PerformClick()
        sel.Command1.PerformClick()
        main.Close()
    End Sub

    ''' <summary>Every ledger of the folder listed by 道路台帳読込 (as 施設種別選択 opens it) and read.</summary>
    Private Shared Sub Read()
        Ui.Messages.Clear()
        gintInputDaichoFlg = 2
        giOyaPos = -1
        Ui.Handlers("frmDaichouOut") = Sub(f) DirectCast(f, frmDaichouOut).pbRun.PerformClick()
        Ui.Handlers("frmDaichouIn") = Sub(f)
                                          Dim d As frmDaichouIn = DirectCast(f, frmDaichouIn)
                                          d.cbAllSelect.PerformClick()
                                          d.Command1.PerformClick()
                                      End Sub
        MyProject.Forms.frmDaichouOut.ShowDialog()
        MyProject.Forms.frmDaichouOut.Dispose()
    End Sub

    Private Shared Function Open(ByVal file As String) As HSSFWorkbook
        Using s As FileStream = System.IO.File.OpenRead(file)
            Return New HSSFWorkbook(s)
        End Using
    End Function

    Private Shared Function Cell(ByVal book As HSSFWorkbook, ByVal sheet As String, ByVal address As String) As ICell
        Dim a As New CellReference(address)
        Return book.GetSheet(sheet).GetRow(a.Row).GetCell(a.Col)
    End Function

    ''' <summary>Cells of a ledger changed as the user changes them in Excel: a Double is typed as a number.</summary>
    Private Shared Sub Edit(ByVal file As String, ByVal ParamArray changes As Object())
        Dim book As HSSFWorkbook = Open(file)
        For i As Integer = 0 To changes.Length - 1 Step 3
            Dim c As ICell = Cell(book, CStr(changes(i)), CStr(changes(i + 1)))
            If TypeOf changes(i + 2) Is Double Then
                c.SetCellValue(CDbl(changes(i + 2)))
            Else
                c.SetCellValue(CStr(changes(i + 2)))
            End If
        Next
        Using s As FileStream = System.IO.File.Create(file)
            book.Write(s)
        End Using
    End Sub

    <Fact>
    Public Sub OutputFromTheFacilityListFillsEveryMappedCell()
        Dim dir As String = Setup()
        ' The existing data of the first bridge had another name: the output marks the change.
        TestApp.Sql(dir & "\既存データ履歴.mdb", "INSERT INTO D010橋梁 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 整理番号１, 附図対応番号, 名称) VALUES ('K001', 'D010', '0001', '1', '20240001', 'A01', '旧日本橋')")
        Output()

        Assert.Equal({"道路台帳を出力します。", "道路台帳の出力が正常に終了しました。"}, Ui.Messages)
        Assert.Equal({"CODE.xls", "D010橋梁20240001.XLS", "D010橋梁20240002.XLS", "DIALOG.xls"}, Directory.GetFiles(dir & "/out").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        Assert.Equal(dir & "/out", New IniAccess(dir & "\Sisetu.ini", 255).GetProfile("Daichou", "Daichou_Out_Path"))

        Dim book As HSSFWorkbook = Open(dir & "/out/D010橋梁20240001.XLS")
        Dim fmt As New DataFormatter()
        For Each c As String() In {
                ({"01橋梁", "B1", "国道1号橋梁補修工事"}), ({"01橋梁", "F2", "03-1234-5678"}), ({"01橋梁", "B6", "0001"}), ({"01橋梁", "B7", "1"}),
                ({"01橋梁", "C7", "現道"}), ({"01橋梁", "B9", "日本橋"}), ({"01橋梁", "C10", "千代田区"}), ({"01橋梁", "F12", "27.25"}), ({"01橋梁", "B13", "明治44年"}),
                ({"01橋梁", "B15", "石造二連アーチ橋を鋼"}), ({"01橋梁", "B16", "桁で架け替えた橋で歩"}), ({"01橋梁", "B17", "道を含む"}), ({"02上部工", "D4", "改良"}),
                ({"02上部工", "E4", "鋼I桁"}), ({"03径間", "F4", "16.5"}), ({"03径間", "H4", "撤去"}), ({"04図面", "C3", "一般図"}), ({"04図面", "E3", "日本橋一般図"})}
            Assert.Equal(c(2), fmt.FormatCellValue(Cell(book, c(0), c(1))))
        Next
        Assert.Equal({"01橋梁", "02上部工", "03径間", "04図面"}, Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetName(i)))
        Assert.All(Enumerable.Range(0, book.NumberOfSheets), Sub(i) Assert.True(book.GetSheetAt(i).Protect))
        Assert.Single(DirectCast(book.GetSheet("04図面").DrawingPatriarch, HSSFPatriarch).Children)
        ' 事務所 and 出張所 are not entered: grey and locked. An entered cell is open; a changed one is grey.
        For Each a As String In {"F8", "F9"}
            Assert.Equal({128, 128, 128}, CType(Cell(book, "01橋梁", a).CellStyle.FillForegroundColorColor, NPOI.HSSF.Util.HSSFColor).RGB.Select(Function(b) CInt(b)))
            Assert.True(Cell(book, "01橋梁", a).CellStyle.IsLocked)
        Next
        Assert.False(Cell(book, "01橋梁", "B9").CellStyle.IsLocked)
        Assert.Equal(FillPattern.SolidForeground, Cell(book, "01橋梁", "B9").CellStyle.FillPattern)
        Assert.Equal(FillPattern.NoFill, Cell(book, "01橋梁", "B6").CellStyle.FillPattern)

        ' The second bridge's fourth superstructure and sixth span go on second pages.
        book = Open(dir & "/out/D010橋梁20240002.XLS")
        Assert.Equal({"01橋梁", "02上部工", "02上部工 (2)", "03径間", "03径間 (2)", "04図面"}, Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetName(i)))
        Assert.Equal("4", fmt.FormatCellValue(Cell(book, "02上部工 (2)", "B4")))
        Assert.Equal("0004", fmt.FormatCellValue(Cell(book, "03径間 (2)", "A4")))
    End Sub

    <Fact>
    Public Sub ReadBackStoresTheTwoChangedValuesAndNothingElse()
        Dim dir As String = Setup()
        Output()
        Dim before As List(Of String) = Rows(dir)
        Edit(dir & "/out/D010橋梁20240001.XLS", "01橋梁", "B9", "新日本橋", "02上部工", "F4", 2.0)
        Read()

        Assert.Equal({"台帳の読み込みは正常に終了しました。"}, Ui.Messages)
        Dim expected As List(Of String) = before.Select(Function(r) If(r.StartsWith("D010橋梁|K001|D010|0001|"), r.Replace("|日本橋|", "|新日本橋|"), If(r.StartsWith("D015橋梁上部工|K001|D010|0001|"), r.Replace("|鋼I桁|1|", "|鋼I桁|2|"), r))).ToList()
        Assert.Equal(expected, Rows(dir))
        Assert.Equal(dir & "/out", New IniAccess(dir & "\Sisetu.ini", 255).GetProfile("Daichou", "Daichou_In_Path"))
    End Sub

    <Fact>
    Public Sub EachItemTypeIsStoredAsTheLedgerShowsIt()
        Dim dir As String = Setup()
        Output()
        ' A code, a code typed as a number, a year in the era form, text over three rows, a
        ' number; a drawing's name; a new superstructure on the second page; a span on the second page.
        Edit(dir & "/out/D010橋梁20240001.XLS", "01橋梁", "B8", "2", "01橋梁", "B10", 13102.0, "01橋梁", "B13", "昭和50年",
             "01橋梁", "B15", "鋼桁に架け替え", "01橋梁", "B16", "た橋", "01橋梁", "B17", "", "01橋梁", "F12", 30.5, "04図面", "E3", "日本橋全体一般図")
        Edit(dir & "/out/D010橋梁20240002.XLS", "02上部工 (2)", "B5", "5", "02上部工 (2)", "C5", "1", "02上部工 (2)", "E5", "RC床版橋", "02上部工 (2)", "F5", 1.0,
             "03径間 (2)", "F4", 20.5)
        Read()

        Dim db As String = dir & "\施設情報.mdb"
        Dim rs As DAO.Recordset = TestApp.Sql(db, "SELECT 工事区分Ｃ, 工事区分, 市区町村Ｃ, 市区町村, 架設年, 備考, 幅員 FROM D010橋梁 WHERE 整理番号１ = '20240001'")
        Assert.Equal({"2", "改良", "13102", "中央区", "1975", "鋼桁に架け替えた橋", "30.5"}, Enumerable.Range(0, 7).Select(Function(i) Convert.ToString(rs.Fields(i).Value)))
        rs = TestApp.Sql(db, "SELECT 図面名称, ファイル名 FROM D01A橋梁図面類")
        Assert.Equal({"日本橋全体一般図", "Z0001.JPG"}, {rs.Fields(0).Value, rs.Fields(1).Value})
        ' The new superstructure takes the bridge's key, office and the next number.
        rs = TestApp.Sql(db, "SELECT 路線, 整理番号１, 整理番号２, 工事区分, 上部工形式, 径間数, 事務所 FROM D015橋梁上部工 WHERE 構造体番号 = '5'")
        Assert.Equal({"0015", "20240002", "0005", "新設", "RC床版橋", "1", "東京国道事務所"}, Enumerable.Range(0, 7).Select(Function(i) Convert.ToString(rs.Fields(i).Value)))
        Assert.Equal(20.5, TestApp.Sql(db, "SELECT 支間長 FROM D017橋梁径間 WHERE 整理番号１ = '20240002' AND 整理番号２ = '0004'").Fields(0).Value)
    End Sub

    <Fact>
    Public Sub BridgeNotInTheDatabaseIsAddedUnderANewNumber()
        Dim dir As String = Setup()
        Output()
        Dim db As String = dir & "\施設情報.mdb"
        For Each t As String In {"D010橋梁", "D015橋梁上部工", "D017橋梁径間"}
            TestApp.Sql(db, "DELETE FROM " & t & " WHERE 整理番号１ = '20240002'")
        Next
        Read()

        Dim seiri1 As String = Today.Year & "0001"
        Dim rs As DAO.Recordset = TestApp.Sql(db, "SELECT 路線, 名称, 事務所 FROM D010橋梁 WHERE 整理番号１ = '" & seiri1 & "'")
        Assert.Equal({"0015", "八ツ山橋", "東京国道事務所"}, {rs.Fields(0).Value, rs.Fields(1).Value, rs.Fields(2).Value})
        Assert.Equal(4, CInt(TestApp.Sql(db, "SELECT COUNT(*) FROM D015橋梁上部工 WHERE 路線 = '0015' AND 整理番号１ = '" & seiri1 & "'").Fields(0).Value))
        Assert.Equal(6, CInt(TestApp.Sql(db, "SELECT COUNT(*) FROM D017橋梁径間 WHERE 路線 = '0015' AND 整理番号１ = '" & seiri1 & "'").Fields(0).Value))
    End Sub

    <Fact>
    Public Sub DigitErrorIsLoggedAndTheReadRolledBackOrKeptAsAnswered()
        Dim dir As String = Setup()
        Output()
        Dim before As List(Of String) = Rows(dir)
        Dim file As String = dir & "/out/D010橋梁20240001.XLS"
        Edit(file, "01橋梁", "B9", "新日本橋", "01橋梁", "F12", 123456.78)
        System.IO.File.Delete(dir & "/out/CODE.xls")
        System.IO.File.Delete(dir & "/out/DIALOG.xls")

        Ui.Answer = DialogResult.Cancel
        Read()
        Assert.StartsWith("読み込んだ台帳に桁数エラーが発生しました。", Ui.Messages(0))
        Assert.Equal("読み込んだ台帳のデータはすべて取り消されました。詳しくはERR_LOGを参照してください。", Ui.Messages.Last())
        Assert.Equal(before, Rows(dir))
        Assert.Equal("D010橋梁の幅員項目の桁数がオーバーしています。 道路台帳（D010橋梁20240001.XLS 01橋梁）を参照してください。", System.IO.File.ReadAllLines(dir & "/out/Err_log.txt").Last())
        Dim copy As HSSFWorkbook = Open(dir & "/out/_Err_D010橋梁20240001.XLS")
        Assert.Equal({255, 128, 128}, CType(Cell(copy, "01橋梁", "F12").CellStyle.FillForegroundColorColor, NPOI.HSSF.Util.HSSFColor).RGB.Select(Function(b) CInt(b)))
        Assert.True(System.IO.File.Exists(dir & "/out/CODE.xls") And System.IO.File.Exists(dir & "/out/DIALOG.xls"))

        ' Keeping what was read before this file: none of this file's values is stored.
        Ui.Answer = DialogResult.No
        Read()
        Assert.Equal("台帳の読み込みは終了しましたが、エラーが発生しております。詳しくはERR_LOGを参照してください。", Ui.Messages.Last())
        Dim rs As DAO.Recordset = TestApp.Sql(dir & "\施設情報.mdb", "SELECT 名称, 幅員 FROM D010橋梁 WHERE 整理番号１ = '20240001'")
        Assert.Equal({"日本橋", "27.25"}, {rs.Fields(0).Value, Convert.ToString(rs.Fields(1).Value)})
    End Sub

    <Fact>
    Public Sub OutputFromTheEntryScreensWritesTheirBridgeAndReturnsToThem()
        Dim dir As String = Setup()
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 0)
        Dim stayed As Boolean = False
        ' 実行 in the folder dialog; it closes itself after the output.
        Dim run As Action(Of Form) = Sub(f)
                                         DirectCast(f, frmDaichouOut).pbRun.PerformClick()
                                         stayed = stayed Or f.Visible
                                         If f.Visible Then f.Close()
                                     End Sub
        ' The second bridge in its entry screen (it has tables below it).
        giOyaKoFlg = 0
        giOyaPos = 0
        giShisetu = 1
        gtypeSisetuKey.kojiNo = "K001"
        gtypeSisetuKey.FuzuNo = ""
        gtypeSisetuKey.Seri1 = "20240002"
        Assert.True(GetKoTableName())
        Dim bridge As frmShisetuSet2 = MyProject.Forms.frmShisetuSet2
        bridge.Show()
        Ui.Handlers("frmDaichouOut") = run
        bridge.cbDaichoOut.PerformClick()
        Assert.Equal({"CODE.xls", "D010橋梁20240002.XLS", "DIALOG.xls"}, Directory.GetFiles(dir & "/out").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))

        ' A span of the first bridge in its entry screen (no tables below it).
        File.Delete(dir & "/out/D010橋梁20240002.XLS")
        giOyaKoFlg = 2
        gtypeSisetuKey.FuzuNo = "A01"
        gtypeSisetuKey.Seri1 = "20240001"
        gtypeSisetuKey.Seri2 = "0001"
        gtypeSisetuKey.Seri3 = "0001"
        giKoPos = 0
        pGetMagoTableName()
        giMagoPos = 0
        Dim span As frmShisetuSet = MyProject.Forms.frmShisetuSet
        span.Show()
        Ui.Handlers("frmDaichouOut") = run
        span.cbDaichoOut.PerformClick()
        Assert.Equal({"CODE.xls", "D010橋梁20240001.XLS", "DIALOG.xls"}, Directory.GetFiles(dir & "/out").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))

        Assert.Equal({"道路台帳の出力が正常に終了しました。", "道路台帳の出力が正常に終了しました。"}, Ui.Messages)
        ' Back on the entry screen, the only one open; the folder dialog opened again to read shows no progress.
        Assert.False(stayed)
        Assert.Single(Application.OpenForms.OfType(Of frmShisetuSet)())
        Dim progress As Boolean = True
        Ui.Handlers("frmDaichouOut") = Sub(f)
                                           progress = DirectCast(f, frmDaichouOut).pnlProgressbar1.Visible
                                           f.Close()
                                       End Sub
        Ui.Handlers("frmShisetuSelect") = Sub(f) f.Close()
        bridge.cbDaichoSave.PerformClick()
        Assert.False(progress)
        span.Dispose()
        MyProject.Forms.frmDaichouOut.Dispose()
        main.Close()
    End Sub

    ''' <summary>
    ''' The bridge ledgers of the folder listed by 道路台帳読込, the prompts answered with answer: each
    ''' row as 整理番号|整理番号１|the file it reads, or "closed" when the list did not open. The list
    ''' is complete once its columns from 9 on are hidden; until then it is read on a later tick.
    ''' </summary>
    Private Shared Function Listed(ByVal answer As DialogResult) As String
        Dim rows As String = "closed"
        Dim list As Action(Of Form) = Nothing
        list = Sub(f)
                   Dim d As frmDaichouIn = DirectCast(f, frmDaichouIn)
                   If d.DataGridView1.ColumnCount < 12 OrElse d.DataGridView1.Columns(9).Visible Then
                       Ui.Handlers("frmDaichouIn") = list
                       Return
                   End If
                   rows = String.Join(" ", Enumerable.Range(0, d.DataGridView1.RowCount).Select(Function(r) d.DataGridView1.Item(2, r).Value & "|" & d.DataGridView1.Item(9, r).Value & "|" & gstrDaichoFileName(r)))
                   f.Close()
               End Sub
        Ui.Answer = answer
        gintInputDaichoFlg = 2
        giOyaPos = 0
        Ui.Handlers("frmDaichouOut") = Sub(f) DirectCast(f, frmDaichouOut).pbRun.PerformClick()
        Ui.Handlers("frmDaichouIn") = list
        MyProject.Forms.frmDaichouOut.ShowDialog()
        MyProject.Forms.frmDaichouOut.Dispose()
        Ui.Handlers.Remove("frmDaichouIn")
        Return rows
    End Function

    ''' <summary>
    ''' Three ledgers, the middle one without its 01橋梁 sheet: the prompt's はい skips it, いいえ lists
    ''' what was read before it, キャンセル goes back.
    ''' </summary>
    <Fact>
    Public Sub LedgerWithoutItsSheetIsSkippedOrEndsTheListAsAnswered()
        Dim dir As String = Setup()
        Bridge(dir & "\施設情報.mdb", "0020", "20240003", "NULL", "品川橋", {1})
        Output()
        Dim book As HSSFWorkbook = Open(dir & "/out/D010橋梁20240002.XLS")
        book.SetSheetName(0, "橋梁")
        Using s As FileStream = File.Create(dir & "/out/D010橋梁20240002.XLS")
            book.Write(s)
        End Using

        Assert.Equal("20240001|20240001|D010橋梁20240001.XLS 20240003|20240003|D010橋梁20240003.XLS", Listed(DialogResult.Yes))
        Assert.Equal("20240001|20240001|D010橋梁20240001.XLS", Listed(DialogResult.No))
        Assert.Equal("closed", Listed(DialogResult.Cancel))
    End Sub

    ''' <summary>A mistyped cell address in the ledger map stops the output with its error.</summary>
    <Fact>
    Public Sub MistypedCellAddressStopsTheOutputWithItsError()
        Dim dir As String = Setup()
        TestApp.Sql(gprDBName, "UPDATE EXCELDAICHOU SET 台帳セル番地 = '9B' WHERE 表番号 = 'D010' AND ＤＢ項目名 = '名称'")
        Output()

        Assert.Equal({"道路台帳を出力します。", "台帳出力でエラーが発生しました。(Module6:OutDaicho Method 'Range' of object '_Worksheet' failed: 9B)"}, Ui.Messages)
        Assert.False(File.Exists(dir & "/out/D010橋梁20240001.XLS"))
    End Sub
End Class
