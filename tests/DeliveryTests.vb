''' <summary>
''' Drives frmDataOut in its two modes, a .dsj text file and an electronic-delivery folder tree, and
''' checks what each writes. Setup builds an application folder holding the delivery templates and a
''' 工事 with bridges, parts, spans, drawings, photos and a location map. It then selects and ticks
''' that 工事 in frmMain and answers every message box Yes; the output screens rely on that state.
''' DeliveryFolder derives the INDEX_C.XML the output extends. Output and OutputText click through
''' the form, answering the dialogs it shows through Ui.Handlers entries set before each click.
''' </summary>
Public Class DeliveryTests
    ''' <summary>
    ''' The closing columns shared by most INSERTs below: office codes and names and two dates. It
    ''' starts with a comma because it is appended inside VALUES right after the preceding value.
    ''' </summary>
    Private Const Office As String = ",'03','関東地方整備局','12','東京国道事務所','05','品川出張所','2024-04-01','2024-04-02'"
    ''' <summary>
    ''' Code page 932 (Shift_JIS), in which the templates and the outputs are read and written.
    ''' </summary>
    Private Shared ReadOnly Sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    ''' <summary>
    ''' 工事 K001 as the entry and image screens leave it: two 橋梁, the first with a 上部工, its two
    ''' 径間, two 図面類 rows, two drawings and two photos (IMAGE rows, files in TEMP), the second 新設
    ''' with a 上部工 and its 径間; a location map. K002 is another 工事 (the one the import reads
    ''' into). K001 is selected and ticked in the 工事 list. The delivery templates lie in the
    ''' application folder.
    ''' </summary>
    Friend Shared Function Setup(Optional ByVal iniEdit As Action(Of IniAccess) = Nothing) As String
        Dim dir As String = TestApp.Init(iniEdit)
        ' Every *.XML and *.DTD beside the application is copied into the test folder before
        ' start-up. DeliveryFolder reads INDEX_C05.XML from there, and DTDs such as INDE_C05.DTD
        ' show up in the delivery folder after output.
        For Each f As String In Directory.GetFiles(Bin, "*.XML").Concat(Directory.GetFiles(Bin, "*.DTD"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        TestApp.Startup(dir)
        ' These INSERTs name no columns, so each value lines up with its table's column order.
        ' K001 gets a full KOJI row; K002 gets only the named columns.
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
        For Each img As String In {"1zu1.jpg", "1zu2.jpg", "2ph1.jpg", "2ph2.jpg"}
            ' The first character of each name is the IMAGE kind number, spliced in unquoted, and
            ' the rest is the file name: "2ph1.jpg" becomes kind 2, file ph1.jpg.
            TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO IMAGE VALUES ('K001','D010','B-1','20240001'," & img(0) & ",'" & img.Substring(1) & "')")
            ' The folder name is 附図対応番号 B-1, then 整理番号１ 20240001, then the kind, so photos go
            ' under B-1202400012. Each file's text is its full name, which lets the test tell
            ' which source landed under which output name.
            Directory.CreateDirectory(dir & "/TEMP/K001/D010/B-120240001" & img(0))
            File.WriteAllText(dir & "/TEMP/K001/D010/B-120240001" & img(0) & "/" & img.Substring(1), img)
        Next
        ' This is the file of the kind 3 IMAGE row that has no table; XML output copies it to
        ' SYOGEN/I001.PDF.
        File.WriteAllText(dir & "/TEMP/K001/ichizu.pdf", "%PDF-1.4 location map")

        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 0)
        ' Column 0 of the same row is ticked, the state the XML test relies on for its one-工事
        ' rule.
        main.DataGridView1.Item(0, 0).Value = True
        ' Yes answers every message box, including the overwrite question in the text test.
        Ui.Answer = DialogResult.Yes
        Return dir
    End Function

    ''' <summary>An electronic-delivery folder of the 工事, as the delivery tool leaves it: its INDEX_C.XML.</summary>
    Friend Shared Function DeliveryFolder(ByVal dir As String) As String
        Dim out As String = dir & "/deliv/K001"
        Directory.CreateDirectory(out)
        ' The template's empty 工事番号 element gets K001. The file is read and written as Shift_JIS
        ' so its Japanese tags are kept.
        File.WriteAllText(out & "/INDEX_C.XML", File.ReadAllText(dir & "/INDEX_C05.XML", Sjis).Replace("<工事番号></", "<工事番号>K001</"), Sjis)
        Return out
    End Function

    ''' <summary>frmDataOut opened on the folder; 工事情報 confirmed in frmKouji, then 出力実行.</summary>
    Friend Shared Sub Output(ByVal out As String, Optional ByVal checkResult As Action(Of frmDataOutCheck) = Nothing)
        Dim f As frmDataOut = MyProject.Forms.frmDataOut
        f.Show()
        ' The folder control is set directly instead of browsing.
        f.dirWrite.Path = out
        ' The handler is registered before pbInfo is clicked, since a handler only runs for a form
        ' shown after it is set. cbUpdate confirms the 工事情報 that frmKouji shows.
        Ui.Handlers("frmKouji") = Sub(k) DirectCast(k, frmKouji).cbUpdate.PerformClick()
        f.pbInfo.PerformClick()
        Ui.Handlers("frmDataOutCheck") = Sub(c)
                                             If checkResult IsNot Nothing Then checkResult(DirectCast(c, frmDataOutCheck))
                                             ' The form is closed only if still visible, so
                                             ' checkResult may close it first.
                                             If c.Visible Then c.Close()
                                         End Sub
        f.pbWrite.PerformClick()
        ' Disposing makes the next MyProject.Forms.frmDataOut a new instance, so no path or field
        ' carries over between calls.
        f.Dispose()
    End Sub

    ''' <summary>frmDataOut in text mode ([Sisetu] FileSpec=1): K001.dsj written into the folder text of the test's folder.</summary>
    Friend Shared Sub OutputText(ByVal dir As String)
        Directory.CreateDirectory(dir & "/text")
        Dim f As frmDataOut = MyProject.Forms.frmDataOut
        f.Show()
        f.dirWrite.Path = dir & "/text"
        ' The name is typed without .dsj; the file asserted later is K001.dsj.
        f.tbFName.Text = "K001"
        f.pbWrite.PerformClick()
        f.Dispose()
    End Sub

    Private Shared Function Text(ByVal file As String) As String
        Return IO.File.ReadAllText(file, Sjis)
    End Function

    <Fact>
    Public Sub TextModeWritesTheDsjFileOfTheCheckedKoji()
        ' FileSpec=1 under [Sisetu] puts frmDataOut into text mode.
        Dim dir As String = Setup(Sub(ini) ini.SetProfile("Sisetu", "FileSpec", "1"))
        OutputText(dir)

        ' Written again under the same name, typed without its extension: it asks before overwriting.
        Ui.Messages.Clear()
        OutputText(dir)
        ' The first message of the second pass is the overwrite question; Setup's Yes lets the
        ' output go on.
        Assert.StartsWith("ファイルが存在しています。", Ui.Messages(0))

        Dim lines() As String = File.ReadAllLines(dir & "/text/K001.dsj")
        ' KT carries the first seven KOJI values, DM the item headings, and DT one row per record;
        ' the 27.0 inserted for the bridge is written as "27".
        Assert.Equal("KT,""国道1号橋梁補修工事"",""K001"",""2024"",""関東地方整備局"",""道路建設株式会社"",""山田太郎"",""03-1234-5678""", lines(0))
        Assert.StartsWith("DM,""橋梁"",""路線"",""現旧区分（コード）""", lines(1))
        Assert.Equal("DT,""橋梁"",""0001"",""1"",""20240001"",""現道"",""B-1"",""2"",""改良"",""日本橋"",""13102"",""中央区"",""12.3"",""45"",""49.5"",""27"",""1911"",""重要文化財""", lines(2))
        ' Three span rows: two under the first bridge's part and one under the second's.
        Assert.Equal(3, lines.Count(Function(l) l.StartsWith("DT,""橋梁径間""")))
        ' The whole 工事 comes to 19 lines.
        Assert.Equal(19, lines.Length)
        ' The output stamps ファイル出力日付 on the first KOJI row, K001.
        Assert.False(IsDBNull(TestApp.Sql(dir & "\施設情報.mdb", "SELECT ファイル出力日付 FROM KOJI").Fields(0).Value))
        Assert.Equal("データ出力が完了しました。", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub XmlModeWritesIndexCsvPerTableImagesAndLocationMap()
        Dim dir As String = Setup()
        Dim out As String = DeliveryFolder(dir)
        ' With K002 ticked as well the output is refused.
        MyProject.Forms.frmMain.DataGridView1.Item(0, 1).Value = True
        Output(out)
        Assert.Equal("１工事のみ選択してください。", Ui.Messages.Last())
        ' With K002 ticked too, the output stops before writing anything.
        Assert.False(Directory.Exists(out & "/OTHRS"))
        ' The row is unticked and the messages cleared, so the next run is counted afresh.
        MyProject.Forms.frmMain.DataGridView1.Item(0, 1).Value = False
        Ui.Messages.Clear()
        Dim summary As String = Nothing
        Output(out, Sub(c) summary = c.tbkekka.Text)

        ' The pre-check summary shown by frmDataOutCheck reports no errors.
        Assert.Contains("【エラー】　0件", summary)
        ' INDEX_C.XML now names the other-files folder, indented by two tabs.
        Assert.Contains(vbTab & vbTab & "<その他オリジナルファイルフォルダ名>OTHRS/ORG999</その他オリジナルファイルフォルダ名>", Text(out & "/INDEX_C.XML"))
        Assert.Contains("<サブフォルダ名>ORG999</サブフォルダ名>", Text(out & "/OTHRS/OTHRS.XML"))
        Assert.True(File.Exists(out & "/INDE_C05.DTD") And File.Exists(out & "/OTHRS/OTHRS05.DTD") And File.Exists(out & "/OTHRS/ORG999/ORG99901.DTD"))
        ' Each bridge gets a folder named from its table and its sequence, D01001 for the first,
        ' with its children's CSVs beside its own. Row 1 of D01001.CSV, after the heading, holds
        ' the bridge's values from 路線 on, without 工事番号 and 工種番号.
        Dim org As String = out & "/OTHRS/ORG999/SYOGEN/D010/"
        ' Each 橋梁 in its own folder, its children's tables beside it.
        Assert.Equal("""0001"",""1"",""20240001"",""現道"",""B-1"",""2"",""改良"",""日本橋"",""13102"",""中央区"",""12.3"",""45"",""49.5"",""27"",""1911"",""重要文化財""", File.ReadAllLines(org & "D01001/D01001.CSV", Sjis)(1))
        Assert.Contains("""京橋""", Text(org & "D01002/D01002.CSV"))
        ' The heading plus the first bridge's two spans.
        Assert.Equal(3, File.ReadAllLines(org & "D01001/D01701.CSV", Sjis).Length)
        Assert.True(File.Exists(org & "D01001/D01501.CSV") And File.Exists(org & "D01001/D01A01.CSV"))
        ' Drawings and photos are renumbered per bridge and kind: the second drawing becomes
        ' S_DRAW/D0100102.JPG and the first photo S_PHOTO/D0100101.JPG.
        Assert.Equal("1zu2.jpg", File.ReadAllText(org & "D01001/S_DRAW/D0100102.JPG"))
        Assert.Equal("2ph1.jpg", File.ReadAllText(org & "D01001/S_PHOTO/D0100101.JPG"))
        Assert.Equal("%PDF-1.4 location map", File.ReadAllText(out & "/OTHRS/ORG999/SYOGEN/I001.PDF"))
        ' FILENAME.TXT pairs each original drawing name with its output name, one CRLF line each.
        Assert.Equal("zu1.jpg D0100101.JPG" & vbCrLf & "zu2.jpg D0100102.JPG" & vbCrLf, Text(out & "/OTHRS/ORG999/SYOGEN_O/D010/D01001/S_DRAW/FILENAME.TXT"))
        Assert.Contains("<道路施設名称>日本橋</道路施設名称>", Text(out & "/OTHRS/ORG999/ORG999.XML"))
        ' Beyond the first two messages recorded after the clear, completion is the only one.
        Assert.Equal({"データ出力が完了しました。"}, Ui.Messages.Skip(2))
    End Sub

    <Fact>
    Public Sub OutputPastTheCdSizeIsSplitIntoASecondMediumFolder()
        Dim dir As String = Setup()
        Dim out As String = DeliveryFolder(dir)
        ' Earlier delivery data that fills the CD (a sparse file: its length counts, not its blocks).
        Directory.CreateDirectory(out & "/PHOTO")
        ' The file is 701000001 bytes by length alone. It is deleted right after Output.
        Using s As New FileStream(out & "/PHOTO/P0000001.JPG", FileMode.Create)
            s.SetLength(701000001)
        End Using
        ' frmMedia asks for the next medium's folder; K001_2 becomes a sibling of out under deliv.
        Ui.Handlers("frmMedia") = Sub(m)
                                      DirectCast(m, frmMedia).tbDir.Text = "K001_2"
                                      DirectCast(m, frmMedia).pbWrite.PerformClick()
                                  End Sub
        Output(out)
        File.Delete(out & "/PHOTO/P0000001.JPG")

        Dim second As String = dir & "/deliv/K001_2"
        Assert.True(File.Exists(second & "/OTHRS/ORG999/SYOGEN/D010/D01001/D01001.CSV"))
        ' The 工事's files went wholly to the second folder and none to the first.
        Assert.False(Directory.Exists(out & "/OTHRS/ORG999"))
        ' Both INDEX_C.XML files are updated: medium 2 of 2 in the new folder and 1 of 2 in the
        ' first.
        Assert.Contains(vbTab & "<メディア番号>2</メディア番号>" & vbCrLf & vbTab & "<メディア総枚数>2</メディア総枚数>", Text(second & "/INDEX_C.XML"))
        Assert.Contains(vbTab & "<メディア番号>1</メディア番号>" & vbCrLf & vbTab & "<メディア総枚数>2</メディア総枚数>", Text(out & "/INDEX_C.XML"))
        Assert.True(File.Exists(second & "/OTHRS/OTHRS.XML") And File.Exists(second & "/INDE_C05.DTD"))
    End Sub

    <Fact>
    Public Sub MissingRequiredValueFailsThePreCheckWhoseSummaryIsSavedAsPdf()
        Dim dir As String = Setup()
        TestApp.Sql(dir & "\施設情報.mdb", "UPDATE D010橋梁 SET 幅員 = NULL WHERE 整理番号１ = '20240002'")
        Dim out As String = DeliveryFolder(dir)
        Dim summary As String = Nothing
        ' The save dialog (Mono's own, a form without a name): the file name typed, then Save.
        Ui.Handlers("") = Sub(d)
                              ' The key "" matches a form whose Name is empty. The first empty
                              ' combo box takes the path, then Save is clicked.
                              d.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = dir & "/check.pdf"
                              d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                          End Sub
        Output(out, Sub(c)
                        summary = c.tbkekka.Text
                        ' pbOutput saves the summary, which brings up the save dialog handled
                        ' above.
                        c.pbOutput.PerformClick()
                    End Sub)

        Assert.Contains("【エラー】　1件", summary)
        ' The summary points to the ledger book and sheet of bridge 20240002, whose 幅員 was set to
        ' NULL above.
        Assert.Contains("道路施設台帳ファイル：D010橋梁20240002.XLS" & vbCrLf & "シート：01橋梁", summary)
        Assert.Contains("D010橋梁の幅員項目が未入力です。", summary)
        Assert.StartsWith("%PDF", File.ReadAllText(dir & "/check.pdf"))
        ' Nothing is written into the delivery folder.
        Assert.False(Directory.Exists(out & "/OTHRS"))
    End Sub
End Class
