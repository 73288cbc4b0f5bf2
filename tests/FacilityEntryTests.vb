''' <summary>
''' Facility entry 【2001】【2002】【2003】 on the 工事 K001: the facility list, the kind list, the entry
''' grids of frmShisetuSet2 (a table with tables below it) and frmShisetuSet, and what a save writes.
''' </summary>
Public Class FacilityEntryTests
    Implements IDisposable
    ''' <summary>
    ''' Appended to a test folder to reach its facility DB.
    ''' </summary>
    Private Const Facility As String = "\施設情報.mdb"

    ''' <summary>The screens a test leaves open or hidden are disposed, so the next test starts them afresh.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next access creates
        ' a fresh form with no state from this test.
        MyProject.Forms.frmMain = Nothing
        MyProject.Forms.frmShisetuSelect = Nothing
        MyProject.Forms.frmShubetuSelect = Nothing
        MyProject.Forms.frmShisetuSet = Nothing
        MyProject.Forms.frmShisetuSet2 = Nothing
    End Sub

    ''' <summary>The 工事 K001, selected in the 工事 list as the user selects it; message boxes are answered Yes.</summary>
    Private Shared Function Koji() As String
        ' Only a bare KOJI row is inserted; each test adds its own bridges.
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        TestApp.Sql(dir & Facility, "INSERT INTO KOJI (工事名称, 工事番号, 工事年度) VALUES ('国道1号橋梁補修工事', 'K001', '2024')")
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' Clicking column 1 of row 0 selects the 工事 the entry screens then work on.
        Ui.ClickCell(main.DataGridView1, 1, 0)
        ' Every confirmation is answered Yes unless a test changes this.
        Ui.Answer = DialogResult.Yes
        Return dir
    End Function

    Private Shared Function Bridge(ByVal seiri As String, ByVal fuzu As String) As String
        ' fuzu arrives already quoted or as NULL; most tests pass NULL. Every bridge gets 名称 第一橋
        ' and 橋長 120.5, the values later assertions start from.
        Return "INSERT INTO D010橋梁 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 整理番号１, 現旧区分, 附図対応番号, 工事区分Ｃ, 工事区分, 名称, 橋長) " &
               "VALUES ('K001', 'D010', '0001', '1', '" & seiri & "', '現道', " & fuzu & ", '1', '新設', '第一橋', 120.5)"
    End Function

    ''' <summary>The grid row (from 0) of an item, by the name the grid shows.</summary>
    Private Shared Function RowOf(ByVal grid As DataGridView, ByVal item As String) As Integer
        ' Column 1 holds the item name and the first matching row wins. A name not found throws
        ' ArgumentException, so a mistyped item fails the test at once.
        For Each r As DataGridViewRow In grid.Rows
            If CStr(r.Cells(1).Value) = item Then Return r.Index
        Next
        Throw New ArgumentException(item)
    End Function

    ''' <summary>A value typed (or picked from the list) in the input column of an item.</summary>
    Private Shared Sub Enter(ByVal grid As DataGridView, ByVal item As String, ByVal value As String)
        ' Column 2 is the input column. Coded items take the text their list shows, code then
        ' spaces then name, e.g. "1   現道".
        grid.Rows(RowOf(grid, item)).Cells(2).Value = value
    End Sub

    Private Shared Sub DoubleClickCell(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer)
        ' OnCellDoubleClick is protected, so it is reached by reflection. Calling it raises
        ' CellDoubleClick for the given cell, as a user's double-click would.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>A bridge's entry screen opened as the list opens it (modify when seiri is given).</summary>
    Private Shared Function OpenBridge(ByVal seiri As String) As frmShisetuSet2
        ' Level 0 is the bridge itself; the tests use 1 for parts and 2 for spans.
        giOyaKoFlg = 0
        giOyaPos = 0
        ' giShisetu is 0 for a new record and 1 to modify the record keyed below.
        giShisetu = If(seiri = "", 0, 1)
        ' The record's key: 工事 K001, an empty 附図対応番号 and 整理番号１ seiri, which is empty for a new
        ' bridge.
        gtypeSisetuKey.kojiNo = "K001"
        gtypeSisetuKey.FuzuNo = ""
        gtypeSisetuKey.Seri1 = seiri
        ' GetKoTableName has to return True before the screen opens; a False stops the test before
        ' any entry.
        Assert.True(GetKoTableName())
        Dim f As frmShisetuSet2 = MyProject.Forms.frmShisetuSet2
        ' Show rather than ShowDialog, so the test keeps control and closes the screen itself.
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ANewBridgePickedInTheKindListIsEnteredSavedAndListed()
        Dim dir As String = Koji()
        Dim listed As String = ""
        ' 追加 on the facility list; the kind list shown next is handled below.
        Ui.Handlers("frmShisetuSelect") = Sub(f) DirectCast(f, frmShisetuSelect).cbTuika.PerformClick()
        ' Double-clicking row 0 picks the first kind, 橋梁, and its entry screen opens.
        Ui.Handlers("frmShubetuSelect") = Sub(f) DoubleClickCell(DirectCast(f, frmShubetuSelect).DataGridView1, 1, 0)
        Ui.Handlers("frmShisetuSet2") =
            Sub(f)
                Dim e As frmShisetuSet2 = DirectCast(f, frmShisetuSet2)
                Dim g As DataGridView = e.spShubetuSakusei
                ' For a bridge, the child buttons list 橋梁上部工 and 橋梁図面類.
                Assert.Equal({"橋梁上部工", "橋梁図面類"}, e.spKo_Mago.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                Enter(g, "路線", "0001")
                Enter(g, "現旧区分（コード）", "1   現道")
                Enter(g, "附図対応番号", "F1")
                Enter(g, "工事区分（コード）", "2   改良")
                Enter(g, "名称", "日本橋")
                Enter(g, "百米標（自）", "12.3")
                Enter(g, "橋長", "120.5")
                ' The 市区町村 cell opens the picker, whose choice lands in that row.
                Ui.Handlers("frmSiKuChoSon") = Sub(p)
                                                    Dim s As frmSiKuChoSon = DirectCast(p, frmSiKuChoSon)
                                                    ' Row 1 of the picker is chosen; the saved row shows
                                                    ' it as 13102 and 中央区.
                                                    s.DataGridView1.CurrentCell = s.DataGridView1(1, 1)
                                                    s.cbOK.PerformClick()
                                                End Sub
                ' Clicking the input cell of the 市区町村 row opens the picker, which is why its
                ' handler is set just before.
                Ui.ClickCell(g, 2, RowOf(g, "市区町村（コード）"))
                ' The save, answered Yes, gives the two messages asserted at the end.
                e.cbDataSave.PerformClick()
                ' Set before 戻る, so the list shown again records its first row's cells from column
                ' 1 on, joined with |, then goes back to the top window.
                Ui.Handlers("frmShisetuSelect") = Sub(l)
                                                       Dim list As DataGridView = DirectCast(l, frmShisetuSelect).DataGridView1
                                                       listed = String.Join("|", list.Rows(0).Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) CStr(c.Value)))
                                                       DirectCast(l, frmShisetuSelect).cbBack.PerformClick()
                                                   End Sub
                e.cbBack.PerformClick()
            End Sub
        ' The whole chain of handlers runs inside this click; what follows checks the state it
        ' left.
        MyProject.Forms.frmMain.cbShisetu.PerformClick()

        Dim rs As DAO.Recordset = TestApp.Sql(dir & Facility, "SELECT 工事番号, 工種番号, 路線, 現旧区分Ｃ, 現旧区分, 附図対応番号, 工事区分Ｃ, 工事区分, 名称, 市区町村Ｃ, 市区町村, 百米標自, 橋長, 距離自, 備考, 整理番号１, 地建, 出張所Ｃ, 出力フラグ FROM D010橋梁")
        ' The typed values are saved as given and 市区町村 as picked. 整理番号１ is the current year
        ' followed by 0001. The save itself fills 地建, 出張所Ｃ and 出力フラグ, and ConvStr shows the
        ' untouched 距離自 and 備考 as "".
        Assert.Equal({"K001", "D010", "0001", "1", "現道", "F1", "2", "改良", "日本橋", "13102", "中央区", "12.3", "120.5", "", "", Today.Year & "0001", "関東地方整備局", "05", "0"},
                     Enumerable.Range(0, rs.Fields.Count).Select(Function(i) ConvStr(rs.Fields(i).Value)))
        ' 備考 is stored as NULL, not as an empty string.
        Assert.True(IsDBNull(rs.Fields("備考").Value))
        ' The listed row shows 橋梁, 附図対応番号, 路線, 百米標, a blank column, 名称, 工事区分 and 整理番号１.
        Assert.Equal("橋梁|F1|0001|12.3| |日本橋|改良|" & Today.Year & "0001", listed)
        ' Only the confirmation and the done message appear.
        Assert.Equal({"データを登録します。よろしいですか。", "データの登録は完了しましたが、続けてデータの修正が行えます。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ModifyOpensTheCheckedBridgeAndItsPartsAreAddedBelowItWithTheKeysAndItemsCopied()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        Dim g As DataGridView = Nothing
        ' The list: the bridge is ticked and opened with 修正.
        Ui.Handlers("frmShisetuSelect") = Sub(f)
                                               ' Row 0 is ticked, then 修正 opens it.
                                               Ui.ClickCell(DirectCast(f, frmShisetuSelect).DataGridView1, 1, 0)
                                               DirectCast(f, frmShisetuSelect).cbShuusei.PerformClick()
                                           End Sub
        ' The bridge: 橋長 changed and saved, then its 橋梁上部工 button.
        Ui.Handlers("frmShisetuSet2") =
            Sub(f)
                Dim e As frmShisetuSet2 = DirectCast(f, frmShisetuSet2)
                ' The screen opens on the stored 名称.
                Assert.Equal("第一橋", e.spShubetuSakusei(2, RowOf(e.spShubetuSakusei, "名称")).Value)
                Enter(e.spShubetuSakusei, "橋長", "130")
                e.cbDataSave.PerformClick()
                ' Set before the child button, so the parts list it opens starts AddPart.
                Ui.Handlers("frmShisetuSelect") = Sub(l) AddPart(l, "1", False)
                ' Cell (0,0) of spKo_Mago is the first child button, 橋梁上部工.
                Ui.ClickCell(e.spKo_Mago, 0, 0)
            End Sub
        MyProject.Forms.frmMain.cbShisetu.PerformClick()

        Dim rs As DAO.Recordset = TestApp.Sql(dir & Facility, "SELECT 橋長, 修正日付 FROM D010橋梁")
        ' The change is saved, with 修正日付 stamped today.
        Assert.Equal(130.0, rs.Fields(0).Value)
        Assert.Equal(Today, rs.Fields(1).Value)
        ' Two parts under the bridge without 附図対応番号, numbered one after the other, with the bridge's items (flag 3).
        rs = TestApp.Sql(dir & Facility, "SELECT 整理番号２, 構造体番号, 工事番号, 整理番号１, 路線, 現旧区分, 附図対応番号 IS NULL FROM D015橋梁上部工 ORDER BY 整理番号２")
        ' Each part gets the next 整理番号２ and copies the bridge's keys and items. The last field is
        ' 1 because 附図対応番号 stayed NULL.
        Assert.Equal("0001|1|K001|20240001|0001|現道|1", String.Join("|", Enumerable.Range(0, 7).Select(Function(i) ConvStr(rs.Fields(i).Value))))
        rs.MoveNext()
        Assert.Equal("0002|2|K001|20240001|0001|現道|1", String.Join("|", Enumerable.Range(0, 7).Select(Function(i) ConvStr(rs.Fields(i).Value))))
        ' Two spans of the second part, the second one copied from the first with 前回の入力データの再利用:
        ' the part's items (flag 4) and the bridge's (flag 3).
        rs = TestApp.Sql(dir & Facility, "SELECT 整理番号３, 径間番号, 支間番号, 支間長, 整理番号２, 構造体番号, 整理番号１, 路線 FROM D017橋梁径間 ORDER BY 整理番号３")
        ' 整理番号３ counts 0001, 0002. The second span took 径間番号 1 and 支間長 40.5 from the first, and
        ' only its 支間番号 was changed to 2.
        Assert.Equal("0001|1|1|40.5|0002|2|20240001|0001", String.Join("|", Enumerable.Range(0, 8).Select(Function(i) ConvStr(rs.Fields(i).Value))))
        rs.MoveNext()
        Assert.Equal("0002|1|2|40.5|0002|2|20240001|0001", String.Join("|", Enumerable.Range(0, 8).Select(Function(i) ConvStr(rs.Fields(i).Value))))
    End Sub

    ''' <summary>
    ''' In the list of 橋梁上部工: a part is added (構造体番号 no); the second one goes on to its spans.
    ''' </summary>
    Private Shared Sub AddPart(ByVal list As Form, ByVal no As String, ByVal spans As Boolean)
        ' Each step registers the handler for the next screen before the click that shows it. The
        ' first call saves part 1, then 戻る shows the list again and AddPart runs with "2". That
        ' call saves part 2 and opens its 橋梁径間 list, where AddSpans runs.
        Ui.Handlers("frmShisetuSet2") =
            Sub(f)
                Dim e As frmShisetuSet2 = DirectCast(f, frmShisetuSet2)
                Enter(e.spShubetuSakusei, "構造体番号", no)
                e.cbDataSave.PerformClick()
                If spans Then
                    Ui.Handlers("frmShisetuSelect") = Sub(l) AddSpans(l)
                    ' The part's first child button lists its spans.
                    Ui.ClickCell(e.spKo_Mago, 0, 0)
                Else
                    Ui.Handlers("frmShisetuSelect") = Sub(l) AddPart(l, "2", True)
                    e.cbBack.PerformClick()
                End If
            End Sub
        ' 追加 opens the part's entry screen handled above.
        DirectCast(list, frmShisetuSelect).cbTuika.PerformClick()
    End Sub

    ''' <summary>In the list of 橋梁径間: a span is entered, then a second one from the first.</summary>
    Private Shared Sub AddSpans(ByVal list As Form)
        Ui.Handlers("frmShisetuSet") =
            Sub(f)
                Dim e As frmShisetuSet = DirectCast(f, frmShisetuSet)
                Enter(e.spShubetuSakusei, "径間番号", "1")
                Enter(e.spShubetuSakusei, "支間番号", "1")
                Enter(e.spShubetuSakusei, "支間長", "40.5")
                ' The first span is saved. 戻る then shows the span list again, whose handler adds
                ' the second span.
                e.cbDataSave.PerformClick()
                Ui.Handlers("frmShisetuSelect") =
                    Sub(l)
                        Ui.Handlers("frmShisetuSet") = Sub(s)
                                                           Dim e2 As frmShisetuSet = DirectCast(s, frmShisetuSet)
                                                           ' cmdRet refills the grid from the previous input,
                                                           ' so only 支間番号 needs typing.
                                                           e2.cmdRet.PerformClick()
                                                           Enter(e2.spShubetuSakusei, "支間番号", "2")
                                                           e2.cbDataSave.PerformClick()
                                                           ' The second span's screen is closed directly after
                                                           ' its save.
                                                           s.Close()
                                                       End Sub
                        DirectCast(l, frmShisetuSelect).cbTuika.PerformClick()
                    End Sub
                e.cbBack.PerformClick()
            End Sub
        DirectCast(list, frmShisetuSelect).cbTuika.PerformClick()
    End Sub

    <Fact>
    Public Sub DeleteRemovesAPartWithItsSpansAndABridgeWithAllBelowIt()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        TestApp.Sql(dir & Facility, Bridge("20240002", "'F2'"))
        ' Three parts are inserted: 0001 and 0002 under 20240001 with a NULL 附図対応番号, and 0001
        ' under 20240002 with F2. Each gets one span with the same keys plus 整理番号３ 0001.
        For Each key As String In {"'20240001', NULL, '0001'", "'20240001', NULL, '0002'", "'20240002', 'F2', '0001'"}
            TestApp.Sql(dir & Facility, "INSERT INTO D015橋梁上部工 (工事番号, 工種番号, 整理番号１, 附図対応番号, 整理番号２, 構造体番号) VALUES ('K001', 'D010', " & key & ", '1')")
            TestApp.Sql(dir & Facility, "INSERT INTO D017橋梁径間 (工事番号, 工種番号, 整理番号１, 附図対応番号, 整理番号２, 整理番号３) VALUES ('K001', 'D010', " & key & ", '0001')")
        Next
        ' The parts of the first bridge, listed as its 橋梁上部工 button lists them: the second one goes.
        giOyaKoFlg = 1
        ' These are the globals the bridge's 橋梁上部工 button sets: level 1, parts, under bridge
        ' 20240001 of K001 with an empty 附図対応番号.
        giOyaPos = 0
        giKoPos = 0
        gtypeSisetuKey.kojiNo = "K001"
        gtypeSisetuKey.FuzuNo = ""
        gtypeSisetuKey.Seri1 = "20240001"
        Assert.True(GetKoTableName())
        Ui.Handlers("frmShisetuSelect") = Sub(f)
                                               Dim l As frmShisetuSelect = DirectCast(f, frmShisetuSelect)
                                               ' Row 1 is part 0002. 削除, answered Yes, removes it
                                               ' together with its span.
                                               Ui.ClickCell(l.DataGridView1, 1, 1)
                                               l.cbDEL.PerformClick()
                                               l.Close()
                                           End Sub
        ' A new frmShisetuSelect is shown as a dialog, so the handler runs inside ShowDialog;
        ' Using disposes it afterwards.
        Using parts As New frmShisetuSelect
            parts.ShowDialog()
        End Using
        ' What is left is part 0001 of each bridge, and likewise the spans below.
        Assert.Equal("20240001 0001|20240002 0001", TestApp.Sql(dir & Facility, "SELECT group_concat(整理番号１ || ' ' || 整理番号２, '|') FROM (SELECT * FROM D015橋梁上部工 ORDER BY 1)").Fields(0).Value)
        Assert.Equal("20240001 0001|20240002 0001", TestApp.Sql(dir & Facility, "SELECT group_concat(整理番号１ || ' ' || 整理番号２, '|') FROM (SELECT * FROM D017橋梁径間 ORDER BY 1)").Fields(0).Value)

        ' The bridges: the first one goes with all its parts and spans.
        Ui.Handlers("frmShisetuSelect") = Sub(f)
                                               ' Row 0 of the bridges' list is 20240001.
                                               Ui.ClickCell(DirectCast(f, frmShisetuSelect).DataGridView1, 1, 0)
                                               DirectCast(f, frmShisetuSelect).cbDEL.PerformClick()
                                               f.Close()
                                           End Sub
        MyProject.Forms.frmMain.cbShisetu.PerformClick()
        For Each table As String In {"D010橋梁", "D015橋梁上部工", "D017橋梁径間"}
            ' Only 20240002 is left in each of the three tables.
            Assert.Equal("20240002", TestApp.Sql(dir & Facility, "SELECT group_concat(整理番号１) FROM " & table).Fields(0).Value)
        Next
        ' One confirmation per delete.
        Assert.Equal({"選択された施設を削除します。よろしいですか。", "選択された施設を削除します。よろしいですか。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub PrintPreviewWritesTheGridOnOnePageOfThePreviewBook()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        TestApp.Sql(dir & Facility, "INSERT INTO D017橋梁径間 (工事番号, 工種番号, 整理番号１, 整理番号２, 整理番号３, 支間長) VALUES ('K001', 'D010', '20240001', '0001', '0001', 40.5)")
        ' The print button writes its preview book to this path. It is deleted first so each
        ' assertion opens the book written by that click.
        Dim preview As String = Path.Combine(Path.GetTempPath(), "tmp-preview.xls")

        File.Delete(preview)
        Dim entry As frmShisetuSet2 = OpenBridge("20240001")
        entry.cbDataPrint.PerformClick()
        entry.Close()
        ' Excel automation, reached late bound through Object.
        Dim book As Object = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(preview)
        Assert.Equal("名称|第一橋", book.Worksheets(1).Range("A6").Text & "|" & book.Worksheets(1).Range("B6").Text)
        Assert.Equal("項目名|入力欄|単位", book.Worksheets(1).Range("A1").Text & "|" & book.Worksheets(1).Range("B1").Text & "|" & book.Worksheets(1).Range("C1").Text)
        ' Zoom False means the page is scaled to fit, here one page tall.
        Assert.False(book.Worksheets(1).PageSetup.Zoom)
        Assert.Equal(1, book.Worksheets(1).PageSetup.FitToPagesTall)
        ' No tmp.xls is left in the application folder.
        Assert.False(File.Exists(Path.Combine(Bin, "tmp.xls")))

        ' A span, in frmShisetuSet.
        File.Delete(preview)
        ' Level 2 with part 0: pGetMagoTableName resolves the span table. Seri2 and Seri3, with
        ' Seri1 left from OpenBridge, key span 0001 of part 0001.
        giOyaKoFlg = 2
        giKoPos = 0
        pGetMagoTableName()
        giMagoPos = 0
        gtypeSisetuKey.Seri2 = "0001"
        gtypeSisetuKey.Seri3 = "0001"
        Dim span As frmShisetuSet = MyProject.Forms.frmShisetuSet
        span.Show()
        span.cbDataPrint.PerformClick()
        span.Close()
        book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(preview)
        ' Row 4 holds 支間長 with its value and the unit m.
        Assert.Equal("支間長|40.5|m", book.Worksheets(1).Range("A4").Text & "|" & book.Worksheets(1).Range("B4").Text & "|" & book.Worksheets(1).Range("C4").Text)
    End Sub

    <Fact>
    Public Sub ValuesThatDoNotFitTheirItemAreRefusedAndNothingIsSaved()
        Dim dir As String = Koji()
        ' A new bridge, so nothing is stored yet.
        Dim e As frmShisetuSet2 = OpenBridge("")
        Dim g As DataGridView = e.spShubetuSakusei
        Enter(g, "名称", "日本橋")
        Enter(g, "橋長", "120.5")
        Enter(g, "幅員", "8.25")
        ' Each case is item, refused value and restored value: a 5-digit 路線, a letter in 橋長, three
        ' decimals in 幅員, a 橋長 with too many digits, a 21-character 名称 and a fractional 架設年.
        For Each bad As String() In {({"路線", "00012", "0001"}), ({"橋長", "12a", "120.5"}), ({"幅員", "8.255", "8.25"}),
                                    ({"橋長", "123456", "120.5"}), ({"名称", New String("橋"c, 21), "日本橋"}), ({"架設年", "1999.5", "1999"})}
            Enter(g, bad(0), bad(1))
            Ui.Messages.Clear()
            e.cbDataSave.PerformClick()
            ' Each refused save asks, then reports no update, and D010橋梁 stays empty.
            Assert.Equal({"データを登録します。よろしいですか。", "道路施設情報データベースは更新されませんでした。"}, Ui.Messages)
            Assert.Equal(0L, TestApp.Sql(dir & Facility, "SELECT COUNT(*) FROM D010橋梁").Fields(0).Value)
            ' The value is restored, so the next case fails on its own item only.
            Enter(g, bad(0), bad(2))
        Next
        ' A refused save keeps the input: saving again asks again rather than leaving the screen.
        Enter(g, "橋長", "12a")
        Ui.Messages.Clear()
        ' Had a refused save left the screen for the list, this would close it. tbShisetu below
        ' shows the screen stayed on 橋梁.
        Ui.Handlers("frmShisetuSelect") = Sub(s) s.Close()
        e.cbDataSave.PerformClick()
        e.cbDataSave.PerformClick()
        Assert.Equal({"データを登録します。よろしいですか。", "道路施設情報データベースは更新されませんでした。",
                      "データを登録します。よろしいですか。", "道路施設情報データベースは更新されませんでした。"}, Ui.Messages)
        Assert.Equal("橋梁", e.tbShisetu.Text)
        ' A number typed wide passes, and is saved narrow.
        Enter(g, "橋長", "１２０.５")
        ' Full-width digits with an ASCII point are accepted and stored as 120.5, beside the
        ' restored 名称 and 幅員.
        e.cbDataSave.PerformClick()
        e.Close()
        Assert.Equal("日本橋|120.5|8.25", TestApp.Sql(dir & Facility, "SELECT 名称 || '|' || 橋長 || '|' || 幅員 FROM D010橋梁").Fields(0).Value)
    End Sub

    <Fact>
    Public Sub BackFromAPartAddedUnderAModifiedBridgeLeadsThroughTheListsToTheKoujiList()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        ' Counts lists shown after the bridges' list was left; it has to stay 0.
        Dim left As Integer = 0
        ' The bridges' list: the bridge opened with 修正; its 橋梁上部工 button lists the parts.
        Ui.Handlers("frmShisetuSelect") =
            Sub(l)
                ' Row 0 is ticked before 修正 opens the bridge.
                Ui.ClickCell(DirectCast(l, frmShisetuSelect).DataGridView1, 1, 0)
                Ui.Handlers("frmShisetuSet2") =
                    Sub(b)
                        ' The parts' list: データ読込 enters a part; its 戻る saves it and lists the parts again.
                        Ui.Handlers("frmShisetuSelect") =
                            Sub(p)
                                Ui.Handlers("frmShisetuSet2") =
                                    Sub(part)
                                        ' Only 構造体番号 is given; the part is saved by 戻る, not by
                                        ' cbDataSave.
                                        Enter(DirectCast(part, frmShisetuSet2).spShubetuSakusei, "構造体番号", "1")
                                        ' 戻る from the parts goes up to the bridge, whose 戻る lists the bridges: 戻る there ends.
                                        Ui.Handlers("frmShisetuSelect") =
                                            Sub(p2)
                                                Ui.Handlers("frmShisetuSet2") =
                                                    Sub(b2)
                                                        Ui.Handlers("frmShisetuSelect") =
                                                            Sub(l2)
                                                                ' A list shown after this one was left behind.
                                                                Ui.Handlers("frmShisetuSelect") = Sub(x)
                                                                                                       ' Reached only if yet another list is shown after 戻る
                                                                                                       ' on the bridges' list; it counts that list and
                                                                                                       ' closes it.
                                                                                                       left += 1
                                                                                                       x.Close()
                                                                                                   End Sub
                                                                DirectCast(l2, frmShisetuSelect).cbBack.PerformClick()
                                                            End Sub
                                                        DirectCast(b2, frmShisetuSet2).cbBack.PerformClick()
                                                    End Sub
                                                DirectCast(p2, frmShisetuSelect).cbBack.PerformClick()
                                            End Sub
                                        DirectCast(part, frmShisetuSet2).cbBack.PerformClick()
                                    End Sub
                                DirectCast(p, frmShisetuSelect).cbTuika.PerformClick()
                            End Sub
                        ' The first child button opens the parts list.
                        Ui.ClickCell(DirectCast(b, frmShisetuSet2).spKo_Mago, 0, 0)
                    End Sub
                ' Each handler is set just before the click that shows its screen, so the nesting
                ' follows the path: list, bridge, parts, part, parts, bridge, list, top window.
                DirectCast(l, frmShisetuSelect).cbShuusei.PerformClick()
            End Sub
        MyProject.Forms.frmMain.cbShisetu.PerformClick()

        ' The part saved by 戻る has 整理番号２ 0001 and 構造体番号 1.
        Assert.Equal("0001|1", TestApp.Sql(dir & Facility, "SELECT 整理番号２ || '|' || 構造体番号 FROM D015橋梁上部工").Fields(0).Value)
        Assert.Equal(0, left)
        ' After the last 戻る the top window is enabled again.
        Assert.True(MyProject.Forms.frmMain.Enabled)
    End Sub

    <Fact>
    Public Sub ABridgeWithImagesSavedAgainWithTheSame附図対応番号KeepsThem()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        ' An image of kind 1 for the bridge with a NULL 附図対応番号. Its file lies under TEMP/K001/D010
        ' in 202400011, which is 整理番号１ followed by the kind.
        TestApp.Sql(dir & Facility, "INSERT INTO IMAGE VALUES ('K001', 'D010', NULL, '20240001', 1, 'DRAW1.JPG')")
        Directory.CreateDirectory(dir & "/TEMP/K001/D010/202400011")
        File.WriteAllText(dir & "/TEMP/K001/D010/202400011/DRAW1.JPG", "")
        Dim e As frmShisetuSet2 = OpenBridge("20240001")
        Enter(e.spShubetuSakusei, "橋長", "130")
        ' The bridge is saved again with its 附図対応番号 unchanged.
        e.cbDataSave.PerformClick()
        e.Close()
        Assert.Equal(130.0, TestApp.Sql(dir & Facility, "SELECT 橋長 FROM D010橋梁").Fields(0).Value)
        ' The IMAGE row and its file both remain.
        Assert.Equal("DRAW1.JPG", TestApp.Sql(dir & Facility, "SELECT ファイル名 FROM IMAGE WHERE 附図対応番号 IS NULL").Fields(0).Value)
        Assert.True(File.Exists(dir & "/TEMP/K001/D010/202400011/DRAW1.JPG"))
        Assert.Equal({"データを登録します。よろしいですか。", "データの登録は完了しましたが、続けてデータの修正が行えます。"}, Ui.Messages)
    End Sub

    ''' <summary>A save answered Yes while one database (the parameter one when pr) is a missing file: its messages.</summary>
    Private Shared Function SaveWithout(ByVal dir As String, ByVal pr As Boolean, ByVal save As Button) As String()
        ' Keeps the chosen DB's global path, points it at none.mdb, which is never created, and
        ' clicks save. It then restores the path and returns only that click's messages.
        Dim kept As String = If(pr, gprDBName, gSisetuDBName)
        If pr Then gprDBName = dir & "\none.mdb" Else gSisetuDBName = dir & "\none.mdb"
        Ui.Messages.Clear()
        save.PerformClick()
        If pr Then gprDBName = kept Else gSisetuDBName = kept
        Return Ui.Messages.ToArray()
    End Function

    <Fact>
    Public Sub ASaveWhileADatabaseCannotBeOpenedKeepsTheScreenAndStoresNothing()
        Dim dir As String = Koji()
        TestApp.Sql(dir & Facility, Bridge("20240001", "NULL"))
        TestApp.Sql(dir & Facility, "INSERT INTO D015橋梁上部工 (工事番号, 工種番号, 整理番号１, 整理番号２, 構造体番号) VALUES ('K001', 'D010', '20240001', '0001', '1')")
        TestApp.Sql(dir & Facility, "INSERT INTO D017橋梁径間 (工事番号, 工種番号, 整理番号１, 整理番号２, 整理番号３, 支間長) VALUES ('K001', 'D010', '20240001', '0001', '0001', 40.5)")
        Dim ask As String = "データを登録します。よろしいですか。"
        ' The parameter DB message: its text, two CRs, then the path.
        Dim pr As String = "パラメータDBが開けません" & vbCr & vbCr & dir & "\none.mdb"
        ' The facility DB message quotes the exception text in parentheses, and a no-update
        ' message follows it.
        Dim sisetu As String() = {ask, "道路施設情報DBが開けません(Could not find file '" & dir & "\none.mdb'.)", "道路施設情報データベースは更新されませんでした。"}

        ' The bridge (frmShisetuSet2): neither failed save stores, the screen stays, and the next save stores.
        Dim e As frmShisetuSet2 = OpenBridge("20240001")
        Enter(e.spShubetuSakusei, "橋長", "130")
        ' A missing parameter DB shows only the question and the error, without the no-update
        ' line.
        Assert.Equal({ask, pr}, SaveWithout(dir, True, e.cbDataSave))
        Assert.Equal(sisetu, SaveWithout(dir, False, e.cbDataSave))
        ' The screen stays open for another try.
        Assert.True(e.Visible)
        ' Still the 120.5 that Bridge stored.
        Assert.Equal(120.5, TestApp.Sql(dir & Facility, "SELECT 橋長 FROM D010橋梁").Fields(0).Value)
        ' With both paths restored, the save stores 130.
        e.cbDataSave.PerformClick()
        e.Close()
        Assert.Equal(130.0, TestApp.Sql(dir & Facility, "SELECT 橋長 FROM D010橋梁").Fields(0).Value)

        ' Its span (frmShisetuSet) the same.
        giOyaKoFlg = 2
        ' Keyed to span 0001 of part 0001, as in the print test.
        giKoPos = 0
        pGetMagoTableName()
        giMagoPos = 0
        gtypeSisetuKey.Seri2 = "0001"
        gtypeSisetuKey.Seri3 = "0001"
        Dim span As frmShisetuSet = MyProject.Forms.frmShisetuSet
        span.Show()
        Enter(span.spShubetuSakusei, "支間長", "50")
        Assert.Equal({ask, pr}, SaveWithout(dir, True, span.cbDataSave))
        Assert.Equal(sisetu, SaveWithout(dir, False, span.cbDataSave))
        Assert.True(span.Visible)
        ' Still 40.5 after both failed saves.
        Assert.Equal(40.5, TestApp.Sql(dir & Facility, "SELECT 支間長 FROM D017橋梁径間").Fields(0).Value)
        span.cbDataSave.PerformClick()
        span.Close()
        Assert.Equal(50.0, TestApp.Sql(dir & Facility, "SELECT 支間長 FROM D017橋梁径間").Fields(0).Value)
    End Sub
End Class
