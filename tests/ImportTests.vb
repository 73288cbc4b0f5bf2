''' <summary>
''' Tests that a K001 electronic delivery read back into K002 reproduces K001's rows. Each test
''' first builds the delivery through DeliveryTests, then Read drives the input screens. Read
''' registers Ui.Handlers callbacks per form name before clicking cbShisetu on frmMain, so the
''' callbacks must exist before that click. Folder and Pick are the usual answers for the folder
''' dialog and the facility list. Rows turns a table family into comparable lines, and Ui.Messages
''' is cleared after setup so that only the read's messages are asserted.
''' </summary>
Public Class ImportTests
    ''' <summary>電子納品データ出力 of K001 into an electronic-delivery folder (its INDEX_C.XML there).</summary>
    Private Shared Function OutputXml(ByVal dir As String) As String
        DeliveryTests.Output(DeliveryTests.DeliveryFolder(dir))
        Return dir & "/deliv"
    End Function

    ''' <summary>
    ''' 施設データ入力 for K002, データ読込, then 既存データ読込 of the 橋梁 row (all = False) or of every
    ''' kind (全施設選択); in frmDataIn choose(form), 読込; in frm2002_1 pick(form), 読込.
    ''' </summary>
    Private Shared Sub Read(ByVal all As Boolean, ByVal choose As Action(Of frmDataIn), ByVal pick As Action(Of frm2002_1))
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' Selects the second row of the 工事 list, which the tests read back as K002, the target of
        ' every read.
        Ui.ClickCell(main.DataGridView1, 1, 1)
        ' The facility list is answered with cbTuika and closed only if that click left it
        ' visible, so Close is never called on a form that already closed itself.
        Ui.Handlers("frmShisetuSelect") = Sub(s)
                                              DirectCast(s, frmShisetuSelect).cbTuika.PerformClick()
                                              If s.Visible Then s.Close()
                                          End Sub
        Ui.Handlers("frmShubetuSelect") = Sub(s)
                                              Dim k As frmShubetuSelect = DirectCast(s, frmShubetuSelect)
                                              ' all ticks every kind through cbAllSelect;
                                              ' otherwise only the cell at column 1, row 0 is
                                              ' clicked, and cbShubetuSelect2 then starts the
                                              ' read.
                                              If all Then k.cbAllSelect.PerformClick() Else Ui.ClickCell(k.DataGridView1, 1, 0)
                                              k.cbShubetuSelect2.PerformClick()
                                              If k.Visible Then k.Close()
                                          End Sub
        ' The caller's callbacks run when frmDataIn and frm2002_1 appear, so each test chooses the
        ' folder and the facilities without changing Read.
        Ui.Handlers("frmDataIn") = Sub(d) choose(DirectCast(d, frmDataIn))
        Ui.Handlers("frm2002_1") = Sub(p) pick(DirectCast(p, frm2002_1))
        ' Every handler above must be set before this click; main is closed afterwards so the next
        ' Read shows it again.
        main.cbShisetu.PerformClick()
        main.Close()
    End Sub

    Private Shared Sub Folder(ByVal d As frmDataIn, ByVal folder As String)
        d.dirRead.Path = folder
        d.pbRun.PerformClick()
    End Sub

    Private Shared Sub Pick(ByVal p As frm2002_1, ByVal row As Integer)
        ' A negative row ticks every facility with cbAllSelect; otherwise only the column 0 check
        ' box of that row is set, so Pick(p, 0) reads just the first listed facility.
        If row < 0 Then p.cbAllSelect.PerformClick() Else p.DataGridView1.Item(0, row).Value = True
        p.cbOK.PerformClick()
    End Sub

    ''' <summary>Each row of the family's tables of a 工事, by the items komoku selects.</summary>
    Private Shared Function Rows(ByVal dir As String, ByVal db As String, ByVal koji As String, ByVal items As String) As List(Of String)
        Dim lines As New List(Of String)
        ' For each table, the column list comes from the komoku rows of that table that match
        ' items, ordered by 表示順. The same items clause therefore gives the same columns for both
        ' 工事.
        For Each t As String In {"D010橋梁", "D015橋梁上部工", "D017橋梁径間", "D01A橋梁図面類"}
            Dim cols As New List(Of String)
            ' items is spliced in as raw SQL text, so callers pass a whole condition such as an IN
            ' list or a flag test.
            Dim k As DAO.Recordset = TestApp.Sql(dir & "\83_ﾊﾟﾗﾒｰﾀ_施設情報業者.mdb", "SELECT ＤＢ項目名 FROM komoku WHERE ＤＢ表名 = '" & t & "' AND " & items & " ORDER BY 表示順")
            Do Until k.EOF
                cols.Add(CStr(k.Fields(0).Value))
                k.MoveNext()
            Loop
            Dim rs As DAO.Recordset = TestApp.Sql(dir & "\" & db, "SELECT " & String.Join(", ", cols) & " FROM [" & t & "] WHERE 工事番号 = '" & koji & "' ORDER BY 整理番号１, 整理番号２, 整理番号３")
            Do Until rs.EOF
                ' Fields are read by position in cols order, and Nulls become empty text. For
                ' example, 路線, 現旧区分Ｃ, 整理番号１ and 名称 give D010橋梁|0001|1|20240001|日本橋.
                lines.Add(t & "|" & String.Join("|", Enumerable.Range(0, cols.Count).Select(Function(i) Convert.ToString(rs.Fields(i).Value))))
                rs.MoveNext()
            Loop
        Next
        Return lines
    End Function

    <Fact>
    Public Sub XmlDeliveryIsReadIntoANewKojiOneFacilityThenAll()
        Dim dir As String = DeliveryTests.Setup()
        Dim deliv As String = OutputXml(dir)
        Ui.Messages.Clear()

        ' The first read takes only the 橋梁 kind and the first facility, so K002 gets just that
        ' bridge.
        Read(False, Sub(d) Folder(d, deliv), Sub(p) Pick(p, 0))
        Assert.Equal({"D010橋梁|0001|1|20240001|日本橋"}, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 IN ('路線','現旧区分Ｃ','整理番号１','名称')").Where(Function(r) r.StartsWith("D010")))
        ' The second read, of every kind and facility, goes into the same K002. The equality below
        ' shows the first bridge was not duplicated.
        Read(True, Sub(d) Folder(d, deliv), Sub(p) Pick(p, -1))

        ' The delivered items (SYOGEN_O keeps the keys and the values as stored); 附図対応番号 becomes 整理番号１.
        Dim items As String = "電子納品出力有無フラグ = '1' AND ＤＢ項目名 <> '附図対応番号'"
        Dim source As List(Of String) = Rows(dir, "施設情報.mdb", "K001", items)
        ' Nine rows across the four tables; the count keeps two empty lists from passing as equal.
        Assert.Equal(9, source.Count)
        Assert.Equal(source, Rows(dir, "施設情報.mdb", "K002", items))
        Assert.Equal(source, Rows(dir, "既存データ履歴.mdb", "K002", items))
        ' 附図対応番号 is compared on its own: the first two 橋梁 rows carry 20240001 and 20240002, the
        ' values of their 整理番号１.
        Assert.Equal({"D010橋梁|20240001", "D010橋梁|20240002"}, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 = '附図対応番号'").Take(2))
        Dim images As New List(Of String)
        ' Ordering by ファイル名 puts ph1.jpg (種別 2) before zu1.jpg (種別 1).
        Dim rs As DAO.Recordset = TestApp.Sql(dir & "\施設情報.mdb", "SELECT 附図対応番号, 整理番号１, 種別, ファイル名 FROM IMAGE WHERE 工事番号 = 'K002' ORDER BY ファイル名")
        Do Until rs.EOF
            images.Add(String.Join("|", rs.Fields(0).Value, rs.Fields(1).Value, rs.Fields(2).Value, rs.Fields(3).Value))
            rs.MoveNext()
        Loop
        Assert.Equal({"20240001|20240001|2|ph1.jpg", "20240001|20240001|1|zu1.jpg"}, images)
        ' Each picture lies in a folder named 附図対応番号, 整理番号１ and 種別 joined together; for example,
        ' 20240001 + 20240001 + 1 gives 20240001202400011. Its content is the 種別 followed by the
        ' file name.
        Assert.Equal("1zu1.jpg", File.ReadAllText(dir & "/TEMP/K002/D010/20240001202400011/zu1.jpg"))
        Assert.Equal("2ph1.jpg", File.ReadAllText(dir & "/TEMP/K002/D010/20240001202400012/ph1.jpg"))
        ' One completion message per read, so neither read raised any other message.
        Assert.Equal({"読み込み処理が完了しました。", "読み込み処理が完了しました。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub TextDeliveryIsReadIntoANewKoji()
        Dim dir As String = DeliveryTests.Setup(Sub(ini) ini.SetProfile("Sisetu", "FileSpec", "1"))
        DeliveryTests.OutputText(dir)
        Ui.Messages.Clear()

        ' このデータを変更しますか？ はい: each facility keeps its 整理番号１.
        Read(True, Sub(d)
                       d.dirRead.Path = dir & "/text"
                       ' The text delivery is picked as the first file listed in dir/text, where
                       ' the XML case sets only the folder.
                       d.filRead.SelectedIndex = 0
                       d.pbRun.PerformClick()
                   End Sub, Sub(p) Pick(p, -1))

        ' Compares every item marked for input, rather than the delivered ones; there are again
        ' nine rows.
        Dim items As String = "入力対象有無フラグ <> '0'"
        Dim source As List(Of String) = Rows(dir, "施設情報.mdb", "K001", items)
        Assert.Equal(9, source.Count)
        Assert.Equal(source, Rows(dir, "施設情報.mdb", "K002", items))
        Assert.Equal(source, Rows(dir, "既存データ履歴.mdb", "K002", items))
        ' The change prompt quoted above comes first, and the read still completes, as the last
        ' message shows.
        Assert.StartsWith("このデータを変更しますか？", Ui.Messages(0))
        Assert.Equal("読み込み処理が完了しました。", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub CancelInTheFolderOrFacilityChoiceReadsNothing()
        Dim dir As String = DeliveryTests.Setup()
        Dim deliv As String = OutputXml(dir)
        ' A first read puts one bridge into K002, so the cancelled reads below can be seen to add
        ' nothing.
        Read(False, Sub(d) Folder(d, deliv), Sub(p) Pick(p, 0))
        Ui.Messages.Clear()

        ' After that read, 戻る in either dialog of a new read.
        Read(True, Sub(d) d.pbBack.PerformClick(), Sub(p) Pick(p, -1))
        ' pbBack in the folder dialog ends this read with PFlgKizonData at 0.
        Assert.Equal(0, PFlgKizonData)
        Read(False, Sub(d) Folder(d, deliv), Sub(p)
                                                 ' Before cbBack in the facility list, the frmDataIn
                                                 ' handler is swapped for pbBack, so the folder
                                                 ' dialog shown again is backed out too.
                                                 Ui.Handlers("frmDataIn") = Sub(d) DirectCast(d, frmDataIn).pbBack.PerformClick()
                                                 p.cbBack.PerformClick()
                                             End Sub)
        Read(True, Sub(d) Folder(d, deliv), Sub(p) p.cbBack.PerformClick())

        ' Each database still holds exactly one 橋梁 row for K002, and only the first read's
        ' completion message was recorded.
        Assert.Equal(1, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 = '整理番号１'").Where(Function(r) r.StartsWith("D010")).Count())
        Assert.Equal(1, Rows(dir, "既存データ履歴.mdb", "K002", "ＤＢ項目名 = '整理番号１'").Where(Function(r) r.StartsWith("D010")).Count())
        Assert.Equal({"読み込み処理が完了しました。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub AFileOfATableTheParametersDoNotKnowIsPassedOverAndTheRestIsRead()
        Dim dir As String = DeliveryTests.Setup()
        Dim deliv As String = OutputXml(dir)
        ' Beside each facility's 橋梁 file, a copy named for the 表番号 D009, which hyo does not hold.
        For Each f As String In Directory.GetFiles(deliv, "D010*.CSV", SearchOption.AllDirectories).Where(Function(x) x.Contains("SYOGEN_O"))
            ' Replaces the first four characters of the name, turning D010….CSV into D009….CSV
            ' beside the original.
            File.Copy(f, Path.Combine(Path.GetDirectoryName(f), "D009" & Path.GetFileName(f).Substring(4)))
        Next
        Ui.Messages.Clear()

        Read(True, Sub(d) Folder(d, deliv), Sub(p) Pick(p, -1))
        Dim items As String = "電子納品出力有無フラグ = '1' AND ＤＢ項目名 <> '附図対応番号'"
        ' K002 still matches K001, and the only message is the completion, so the extra file
        ' raised no prompt.
        Assert.Equal(Rows(dir, "施設情報.mdb", "K001", items), Rows(dir, "施設情報.mdb", "K002", items))
        Assert.Equal({"読み込み処理が完了しました。"}, Ui.Messages)
    End Sub

    ''' <summary>
    ''' 既存データ読込 of the 橋梁 row: 戻る in the folder choice shows the kinds again; a read ends them with
    ''' OK, and the facility list that opened them is not shown again.
    ''' </summary>
    <Fact>
    Public Sub BackInTheFolderChoiceOfOneKindLeadsBackToTheKindsAndAReadEndsThemWithOK()
        Dim dir As String = DeliveryTests.Setup()
        Dim deliv As String = OutputXml(dir)
        Dim seen As New List(Of String)
        ' Clearing the default instance makes the next access create a new frmShubetuSelect, so
        ' its DialogResult comes from this test alone.
        MyProject.Forms.frmShubetuSelect = Nothing
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 1)
        Ui.Handlers("frmShisetuSelect") = Sub(s)
                                              DirectCast(s, frmShisetuSelect).cbTuika.PerformClick()
                                              seen.Add("list shown " & s.Visible)
                                              If s.Visible Then s.Close()
                                          End Sub
        Ui.Handlers("frmShubetuSelect") =
            Sub(s)
                Dim k As frmShubetuSelect = DirectCast(s, frmShubetuSelect)
                Ui.ClickCell(k.DataGridView1, 1, 0)
                ' First pass: the folder dialog backs out, and the kind dialog must still be
                ' visible afterwards.
                Ui.Handlers("frmDataIn") = Sub(d) DirectCast(d, frmDataIn).pbBack.PerformClick()
                k.cbShubetuSelect2.PerformClick()
                seen.Add("kinds shown " & k.Visible)
                ' Second pass: real handlers read the first facility, and the kind dialog then
                ' ends with OK.
                Ui.Handlers("frmDataIn") = Sub(d) Folder(DirectCast(d, frmDataIn), deliv)
                Ui.Handlers("frm2002_1") = Sub(p) Pick(DirectCast(p, frm2002_1), 0)
                k.cbShubetuSelect2.PerformClick()
                seen.Add("kinds " & k.DialogResult.ToString())
            End Sub
        main.cbShisetu.PerformClick()
        main.Close()
        ' list shown False comes last because the list's handler records only after cbTuika
        ' returns, which is after the kind dialog has finished.
        Assert.Equal({"kinds shown True", "kinds OK", "list shown False"}, seen)
        Assert.Equal({"D010橋梁|0001|1|20240001|日本橋"}, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 IN ('路線','現旧区分Ｃ','整理番号１','名称')").Where(Function(r) r.StartsWith("D010")))
    End Sub
End Class
