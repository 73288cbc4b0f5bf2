Public Class StartTests
    <Fact>
    Public Sub StartReadsTheIniAndShowsTheTopWindow()
        Dim dir As String = TestApp.Init()
        TestApp.Startup(dir)
        ' Found through the Windows folder, as IniFileSerch looks for it.
        Assert.Equal(dir & "\Sisetu.ini", gsSisetuIni)
        Assert.Equal("関東地方整備局", gstrSubTitle)
        Assert.Equal(dir & "\施設情報.mdb", gSisetuDBName)

        Dim top As New frmTop
        top.Show()
        Assert.Equal("道路施設基本データ作成システム  関東地方整備局", top.Text)
        ' Nothing is selected yet: only the 工事 list can be opened.
        Assert.True(top.cbKouji.Enabled)
        Assert.False(top.cbDataOut.Enabled)
        top.Dispose()
    End Sub

    <Fact>
    Public Sub BlankSubTitleStartsTheSetupProgramWhichIsNotHereSoStartStops()
        TestApp.Init(Sub(ini) ini.SetProfile("SubTitle", "TitleName", ""))
        Assert.False(GetDBLoginINI())
        Assert.StartsWith("INIファイルの設定取得でエラーが発生しました。", Ui.Messages.Single())
    End Sub
End Class
