''' <summary>
''' Tests of the 工事 list on frmMain: adding, renumbering, refusing bad entries and counting ticked
''' rows. Enter registers a frmKouji handler that fills the form and presses cbUpdate. That handler
''' must be set before the cbNew or cbShuusei click that opens the form. Results are read from the
''' grid, tbKensu, 施設情報.mdb, the TEMP folders and Ui.Messages.
''' </summary>
Public Class KoujiTests
    Private Shared Sub Enter(ByVal name As String, ByVal no As String, ByVal year As String)
        Ui.Handlers("frmKouji") = Sub(f)
                                      Dim k As frmKouji = DirectCast(f, frmKouji)
                                      k.tbKojiName.Text = name
                                      k.tbKojiNo.Text = no
                                      k.tbKojiYear.Text = year
                                      k.dcKyoyo.Text = "未供用"
                                      k.cbUpdate.PerformClick()
                                      ' A refused entry leaves the form open: go back without saving.
                                      If k.Visible Then k.cbBack.PerformClick()
                                  End Sub
    End Sub

    <Fact>
    Public Sub AddedKoujiIsListedAndRenamingItRenamesItsFacilitiesAndFolder()
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' A fresh database lists no 工事.
        Assert.Equal("0", main.tbKensu.Text)

        Enter("国道1号橋梁補修工事", "K001", "2024")
        main.cbNew.PerformClick()
        Enter("国道2号橋梁新設工事", "K002", "2024")
        main.cbNew.PerformClick()
        Assert.Equal("2", main.tbKensu.Text)
        ' Column 2 of the grid holds the 工事番号, and row 1 is the second entry added.
        Assert.Equal("K002", main.DataGridView1.Item(2, 1).Value)

        ' A facility row and a TEMP folder under K001 give the renumbering something to carry
        ' along.
        TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO D010橋梁 (工事番号, 工種番号, 整理番号１) VALUES ('K001', 'D010', '20240001')")
        Directory.CreateDirectory(dir & "/TEMP/K001/D010")
        ' Clicking row 0 selects K001, which gsKojiArray(1) then holds.
        Ui.ClickCell(main.DataGridView1, 1, 0)
        Assert.Equal("K001", gsKojiArray(1))
        Enter("国道1号橋梁補修工事", "K011", "2024")
        main.cbShuusei.PerformClick()

        Assert.Equal("K011", main.DataGridView1.Item(2, 0).Value)
        Assert.Equal("K011", TestApp.Sql(dir & "\施設情報.mdb", "SELECT 工事番号 FROM D010橋梁").Fields(0).Value)
        ' The folder now exists under K011 and no longer under K001, and no message was shown.
        Assert.True(Directory.Exists(dir & "/TEMP/K011/D010"))
        Assert.False(Directory.Exists(dir & "/TEMP/K001"))
        Assert.Empty(Ui.Messages)
        main.Close()
    End Sub

    <Fact>
    Public Sub DuplicateNumberAndOverLongNameAreRefused()
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' No is the reply to any question box raised during these entries.
        Ui.Answer = DialogResult.No
        Enter("工事", "K001", "2024")
        main.cbNew.PerformClick()
        ' Reuses K001, so this entry is refused with the duplicate-number message.
        Enter("別の工事", "K001", "2025")
        main.cbNew.PerformClick()
        ' A 31-character name is refused as too long, leaving only the first entry, so tbKensu is
        ' 1.
        Enter(New String("あ"c, 31), "K003", "2024")
        main.cbNew.PerformClick()

        Assert.Equal("1", main.tbKensu.Text)
        Assert.StartsWith("工事番号が既存の工事情報で使用されています。", Ui.Messages(0))
        Assert.Contains("工事名のデータが大きすぎます。", Ui.Messages.Last())

        ' Saved from 戻る, a refused entry leaves the form open too.
        Dim stayed As Boolean = False
        Ui.Handlers("frmKouji") = Sub(f)
                                      Dim k As frmKouji = DirectCast(f, frmKouji)
                                      k.tbKojiName.Text = "別の工事"
                                      k.tbKojiNo.Text = "K001"
                                      k.tbKojiYear.Text = "2025"
                                      ' Yes to the question cbBack raises saves the duplicate
                                      ' entry; the refusal keeps the form visible, and the second
                                      ' cbBack, answered No, leaves without saving.
                                      Ui.Answer = DialogResult.Yes
                                      k.cbBack.PerformClick()
                                      stayed = k.Visible
                                      Ui.Answer = DialogResult.No
                                      If k.Visible Then k.cbBack.PerformClick()
                                  End Sub
        main.cbNew.PerformClick()
        Assert.True(stayed)
        Assert.Equal("1", main.tbKensu.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub ATickCountsFromTheClickThatMakesIt()
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        TestApp.Sql(dir & "\施設情報.mdb", "INSERT INTO KOJI (工事名称, 工事番号, 工事年度) VALUES ('工事', 'K001', '2024')")
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        ' A click on the check box of the first row, as the mouse makes it.
        Dim box As Drawing.Rectangle = main.DataGridView1.GetCellDisplayRectangle(0, 0, False)
        ' The middle of the check-box cell at column 0, row 0; for example, X 10 and width 20 give
        ' x 20 through integer division.
        Dim at As New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, box.Y + box.Height \ 2, 0)
        ' The first full click ticks the row, giving giChkCnt 1, and the second unticks it, giving
        ' 0.
        For Each tick As Integer In {1, 0}
            For Each m As String In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
                ' The grid's non-public mouse handlers are called by reflection with the same
                ' point, so the tick passes through the grid's mouse handling.
                GetType(DataGridView).GetMethod(m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main.DataGridView1, {at})
            Next
            Assert.Equal(tick, giChkCnt)
        Next
        main.Close()
    End Sub
End Class
