Public Class ImportTests
    Private Const Office As String = ",'03','関東地方整備局','12','東京国道事務所','05','品川出張所','2024-04-01','2024-04-02'"

    ''' <summary>
    ''' 工事 K001 as the entry and image screens leave it: two 橋梁, the first with a 上部工, its two
    ''' 径間 and a drawing and a photo (図面類 rows, IMAGE rows, files in TEMP), the second 新設 with a
    ''' 上部工 and its 径間; a location map. K002 is the new 工事 to read into. K001 is selected and
    ''' ticked in the 工事 list.
    ''' </summary>
    Private Shared Function Setup(Optional ByVal iniEdit As Action(Of IniAccess) = Nothing) As String
        Dim dir As String = TestApp.Init(iniEdit)
        For Each f As String In Directory.GetFiles(Bin, "*.XML").Concat(Directory.GetFiles(Bin, "*.DTD"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        TestApp.Startup(dir)
        For Each s As String In {
            "INSERT INTO KOJI VALUES ('国道1号橋梁補修工事','K001','2024','関東地方整備局','道路建設株式会社','山田太郎','03-1234-5678','供用','2025','3','佐藤一郎','鈴木次郎','03-1234-5678','03-1234-5679','info@example.jp','東京国道事務所','高橋三郎','田中四郎','伊藤五郎','20240401','20250331','2024-04-01',NULL)",
            "INSERT INTO KOJI (工事名称, 工事番号, 工事年度, 供用未供用) VALUES ('取込先工事','K002','2025','未供用')",
            "INSERT INTO D010橋梁 VALUES ('K001','D010','0001','1','20240001','現道','B-1','2','改良','日本橋','13102','中央区',12.3,45,49.5,27.0,1911,'重要文化財'" & Office & ",'0',NULL,NULL)",
            "INSERT INTO D010橋梁 VALUES ('K001','D010','0015','1','20240002','現道','B-2','1','新設','京橋','13102','中央区',13.1,10,20.0,12.5,2024,'新設橋'" & Office & ",'0',NULL,NULL)",
            "INSERT INTO D015橋梁上部工 VALUES ('K001','D010','0001','1','20240001','現道','B-1','0001','1','2','改良','鋼アーチ',2" & Office & ",NULL)",
            "INSERT INTO D015橋梁上部工 VALUES ('K001','D010','0015','1','20240002','現道','B-2','0001','1','1','新設','PC桁',1" & Office & ",NULL)",
            "INSERT INTO D017橋梁径間 VALUES ('K001','D010','0001','1','20240001','現道','B-1','0001','0001','1','1','1',24.7,'2','改良'" & Office & ")",
            "INSERT INTO D017橋梁径間 VALUES ('K001','D010','0001','1','20240001','現道','B-1','0001','0002','1','2','2',24.8,'2','改良'" & Office & ")",
            "INSERT INTO D017橋梁径間 VALUES ('K001','D010','0015','1','20240002','現道','B-2','0001','0001','1','1','1',20.0,'1','新設'" & Office & ")",
            "INSERT INTO D01A橋梁図面類 VALUES ('K001','D010','0001','1','20240001','現道','B-1','0001','2','改良','401','一般図','日本橋一般図','日本橋','1','202404','A3','zu1.jpg','電子'" & Office & ",NULL)",
            "INSERT INTO D01A橋梁図面類 VALUES ('K001','D010','0001','1','20240001','現道','B-1','0002','2','改良','435','写真','日本橋全景','日本橋','2','202404','A4','ph1.jpg','電子'" & Office & ",NULL)",
            "INSERT INTO IMAGE VALUES ('K001',NULL,NULL,'1',3,'ichizu.pdf')"}
            TestApp.Sql(dir & "\施設情報.mdb", s)
        Next
        For Each img As String In {"1zu1.jpg", "2ph1.jpg"}
            TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO IMAGE VALUES ('K001','D010','B-1','20240001'," & img(0) & ",'" & img.Substring(1) & "')")
            Directory.CreateDirectory(dir & "/TEMP/K001/D010/B-120240001" & img(0))
            File.WriteAllText(dir & "/TEMP/K001/D010/B-120240001" & img(0) & "/" & img.Substring(1), img)
        Next
        File.WriteAllText(dir & "/TEMP/K001/ichizu.pdf", "%PDF-1.4 location map")

        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 0)
        main.DataGridView1.Item(0, 0).Value = True
        Ui.Answer = DialogResult.Yes
        Return dir
    End Function

    ''' <summary>電子納品データ出力 of K001 into an electronic-delivery folder (its INDEX_C.XML there).</summary>
    Private Shared Function OutputXml(ByVal dir As String) As String
        Dim out As String = dir & "/deliv/K001"
        Directory.CreateDirectory(out)
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        File.WriteAllText(out & "/INDEX_C.XML", File.ReadAllText(dir & "/INDEX_C05.XML", sjis).Replace("<工事番号></", "<工事番号>K001</"), sjis)
        Dim f As frmDataOut = MyProject.Forms.frmDataOut
        f.Show()
        f.dirWrite.Path = out
        Ui.Handlers("frmKouji") = Sub(k) DirectCast(k, frmKouji).cbUpdate.PerformClick()
        f.pbInfo.PerformClick()
        Ui.Handlers("frmDataOutCheck") = Sub(c) c.Close()
        f.pbWrite.PerformClick()
        f.Dispose()
        Return dir & "/deliv"
    End Function

    ''' <summary>
    ''' 施設データ入力 for K002, データ読込, then 既存データ読込 of the 橋梁 row (all = False) or of every
    ''' kind (全施設選択); in frmDataIn choose(form), 読込; in frm2002_1 pick(form), 読込.
    ''' </summary>
    Private Shared Sub Read(ByVal all As Boolean, ByVal choose As Action(Of frmDataIn), ByVal pick As Action(Of frm2002_1))
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 1)
        Ui.Handlers("frmShisetuSelect") = Sub(s)
                                              DirectCast(s, frmShisetuSelect).cbTuika.PerformClick()
                                              If s.Visible Then s.Close()
                                          End Sub
        Ui.Handlers("frmShubetuSelect") = Sub(s)
                                              Dim k As frmShubetuSelect = DirectCast(s, frmShubetuSelect)
                                              If all Then k.cbAllSelect.PerformClick() Else Ui.ClickCell(k.DataGridView1, 1, 0)
                                              k.cbShubetuSelect2.PerformClick()
                                              If k.Visible Then k.Close()
                                          End Sub
        Ui.Handlers("frmDataIn") = Sub(d) choose(DirectCast(d, frmDataIn))
        Ui.Handlers("frm2002_1") = Sub(p) pick(DirectCast(p, frm2002_1))
        main.cbShisetu.PerformClick()
        main.Close()
    End Sub

    Private Shared Sub Folder(ByVal d As frmDataIn, ByVal folder As String)
        d.dirRead.Path = folder
        d.pbRun.PerformClick()
    End Sub

    Private Shared Sub Pick(ByVal p As frm2002_1, ByVal row As Integer)
        If row < 0 Then p.cbAllSelect.PerformClick() Else p.DataGridView1.Item(0, row).Value = True
        p.cbOK.PerformClick()
    End Sub

    ''' <summary>Each row of the family's tables of a 工事, by the items komoku selects.</summary>
    Private Shared Function Rows(ByVal dir As String, ByVal db As String, ByVal koji As String, ByVal items As String) As List(Of String)
        Dim lines As New List(Of String)
        For Each t As String In {"D010橋梁", "D015橋梁上部工", "D017橋梁径間", "D01A橋梁図面類"}
            Dim cols As New List(Of String)
            Dim k As DAO.Recordset = TestApp.Sql(dir & "\83_ﾊﾟﾗﾒｰﾀ_施設情報業者.mdb", "SELECT ＤＢ項目名 FROM komoku WHERE ＤＢ表名 = '" & t & "' AND " & items & " ORDER BY 表示順")
            Do Until k.EOF
                cols.Add(CStr(k.Fields(0).Value))
                k.MoveNext()
            Loop
            Dim rs As DAO.Recordset = TestApp.Sql(dir & "\" & db, "SELECT " & String.Join(", ", cols) & " FROM [" & t & "] WHERE 工事番号 = '" & koji & "' ORDER BY 整理番号１, 整理番号２, 整理番号３")
            Do Until rs.EOF
                lines.Add(t & "|" & String.Join("|", Enumerable.Range(0, cols.Count).Select(Function(i) Convert.ToString(rs.Fields(i).Value))))
                rs.MoveNext()
            Loop
        Next
        Return lines
    End Function

    <Fact>
    Public Sub XmlDeliveryIsReadIntoANewKojiOneFacilityThenAll()
        Dim dir As String = Setup()
        Dim deliv As String = OutputXml(dir)
        Ui.Messages.Clear()

        Read(False, Sub(d) Folder(d, deliv), Sub(p) Pick(p, 0))
        Assert.Equal({"D010橋梁|0001|1|20240001|日本橋"}, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 IN ('路線','現旧区分Ｃ','整理番号１','名称')").Where(Function(r) r.StartsWith("D010")))
        Read(True, Sub(d) Folder(d, deliv), Sub(p) Pick(p, -1))

        ' The delivered items (SYOGEN_O keeps the keys and the values as stored); 附図対応番号 becomes 整理番号１.
        Dim items As String = "電子納品出力有無フラグ = '1' AND ＤＢ項目名 <> '附図対応番号'"
        Dim source As List(Of String) = Rows(dir, "施設情報.mdb", "K001", items)
        Assert.Equal(9, source.Count)
        Assert.Equal(source, Rows(dir, "施設情報.mdb", "K002", items))
        Assert.Equal(source, Rows(dir, "既存データ履歴.mdb", "K002", items))
        Assert.Equal({"D010橋梁|20240001", "D010橋梁|20240002"}, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 = '附図対応番号'").Take(2))
        Dim images As New List(Of String)
        Dim rs As DAO.Recordset = TestApp.Sql(dir & "\施設情報.mdb", "SELECT 附図対応番号, 整理番号１, 種別, ファイル名 FROM IMAGE WHERE 工事番号 = 'K002' ORDER BY ファイル名")
        Do Until rs.EOF
            images.Add(String.Join("|", rs.Fields(0).Value, rs.Fields(1).Value, rs.Fields(2).Value, rs.Fields(3).Value))
            rs.MoveNext()
        Loop
        Assert.Equal({"20240001|20240001|2|ph1.jpg", "20240001|20240001|1|zu1.jpg"}, images)
        Assert.Equal("1zu1.jpg", File.ReadAllText(dir & "/TEMP/K002/D010/20240001202400011/zu1.jpg"))
        Assert.Equal("2ph1.jpg", File.ReadAllText(dir & "/TEMP/K002/D010/20240001202400012/ph1.jpg"))
        Assert.Equal({"読み込み処理が完了しました。", "読み込み処理が完了しました。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub TextDeliveryIsReadIntoANewKoji()
        Dim dir As String = Setup(Sub(ini) ini.SetProfile("Sisetu", "FileSpec", "1"))
        Directory.CreateDirectory(dir & "/text")
        Dim f As frmDataOut = MyProject.Forms.frmDataOut
        f.Show()
        f.dirWrite.Path = dir & "/text"
        f.tbFName.Text = "K001"
        f.pbWrite.PerformClick()
        f.Dispose()
        Ui.Messages.Clear()

        ' このデータを変更しますか？ はい: each facility keeps its 整理番号１.
        Read(True, Sub(d)
                       d.dirRead.Path = dir & "/text"
                       d.filRead.SelectedIndex = 0
                       d.pbRun.PerformClick()
                   End Sub, Sub(p) Pick(p, -1))

        Dim items As String = "入力対象有無フラグ <> '0'"
        Dim source As List(Of String) = Rows(dir, "施設情報.mdb", "K001", items)
        Assert.Equal(9, source.Count)
        Assert.Equal(source, Rows(dir, "施設情報.mdb", "K002", items))
        Assert.Equal(source, Rows(dir, "既存データ履歴.mdb", "K002", items))
        Assert.StartsWith("このデータを変更しますか？", Ui.Messages(0))
        Assert.Equal("読み込み処理が完了しました。", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub CancelInTheFolderOrFacilityChoiceReadsNothing()
        Dim dir As String = Setup()
        Dim deliv As String = OutputXml(dir)
        Read(False, Sub(d) Folder(d, deliv), Sub(p) Pick(p, 0))
        Ui.Messages.Clear()

        ' After that read, 戻る in either dialog of a new read.
        Read(True, Sub(d) d.pbBack.PerformClick(), Sub(p) Pick(p, -1))
        Assert.Equal(0, PFlgKizonData)
        Read(False, Sub(d) Folder(d, deliv), Sub(p)
                                                 Ui.Handlers("frmDataIn") = Sub(d) DirectCast(d, frmDataIn).pbBack.PerformClick()
                                                 p.cbBack.PerformClick()
                                             End Sub)
        Read(True, Sub(d) Folder(d, deliv), Sub(p) p.cbBack.PerformClick())

        Assert.Equal(1, Rows(dir, "施設情報.mdb", "K002", "ＤＢ項目名 = '整理番号１'").Where(Function(r) r.StartsWith("D010")).Count())
        Assert.Equal(1, Rows(dir, "既存データ履歴.mdb", "K002", "ＤＢ項目名 = '整理番号１'").Where(Function(r) r.StartsWith("D010")).Count())
        Assert.Equal({"読み込み処理が完了しました。"}, Ui.Messages)
    End Sub
End Class
