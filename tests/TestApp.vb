''' <summary>
''' Each test gets a fresh copy of the application folder (Sisetu.ini, the three databases,
''' TDAICHOU) in a temporary folder. The program's own IniFileSerch finds that Sisetu.ini through
''' the Windows folder, which the winapi stand-in takes from SHISETU_WINDIR.
''' </summary>
Public Module TestApp
    Public ReadOnly Bin As String = Path.GetDirectoryName(GetType(TestApp).Assembly.Location)

    Public Function Init(Optional ByVal iniEdit As Action(Of IniAccess) = Nothing) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "shisetu-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f As String In Directory.GetFiles(Bin, "*.mdb").Concat({Path.Combine(Bin, "Sisetu.ini")})
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(Path.Combine(Bin, "TDAICHOU"), Path.Combine(dir, "TDAICHOU"))
        Dim ini As New IniAccess(dir & "\Sisetu.ini", 255)
        ini.SetProfile("General", "APP_PATH", dir)
        ini.SetProfile("General", "DB_PATH", dir)
        If iniEdit IsNot Nothing Then iniEdit(ini)
        Environment.SetEnvironmentVariable("SHISETU_WINDIR", dir)

        ' What an earlier test left open or in the program's globals.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Array.Clear(gsKojiArray, 0, gsKojiArray.Length)
        Array.Clear(gsOrgArray, 0, gsOrgArray.Length)
        giChkCnt = 0
        Ui.Start()
        Return dir
    End Function

    ''' <summary>
    ''' The part of My.MyApplication's Startup that reads the settings and databases, then the
    ''' 工事 list's Load, which reads the facility tables and office names.
    ''' </summary>
    Public Sub Startup(ByVal dir As String)
        Assert.True(GetDBLoginINI())
        gSisetuDBName = gsDBPath & gsDSN
        gsAppFPath = dir
        Assert.True(GetHistoryDBLogin())
        gprDBName = gsDBPath & gsPrName
        Assert.True(pPrOpenDB())
        Assert.True(GetOyaTable())
        pPrCloseDB()
    End Sub

    ''' <summary>Runs SQL on a database file of the folder, as the sqlite3 command does.</summary>
    Public Function Sql(ByVal db As String, ByVal text As String) As DAO.Recordset
        Dim d As DAO.Database = DAODBEngine_definst.OpenDatabase(db)
        If text.StartsWith("SELECT") Then Return d.OpenRecordset(text, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        d.Execute(text)
        d.Close()
        Return Nothing
    End Function
End Module

''' <summary>
''' Answers the message boxes and dialogs the program opens while a test drives it: a timer on the
''' test's thread runs inside every modal loop, records each message and closes it with Answer, and
''' hands a dialog named in Handlers to its handler once.
''' </summary>
Public Module Ui
    Public Messages As New List(Of String)
    Public Answer As DialogResult
    Public Handlers As New Dictionary(Of String, Action(Of Form))
    Private WithEvents Tick As Timer

    Public Sub Start()
        Messages.Clear()
        Handlers.Clear()
        Answer = DialogResult.OK
        If Tick IsNot Nothing Then Tick.Dispose()
        Tick = New Timer With {.Interval = 50}
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                f.DialogResult = Answer
            ElseIf Handlers.ContainsKey(f.Name) Then
                Dim h As Action(Of Form) = Handlers(f.Name)
                Handlers.Remove(f.Name)
                ' Posted, so that the message boxes it opens find this timer free to tick.
                f.BeginInvoke(h, f)
            End If
        Next
    End Sub

    ''' <summary>A click on a grid cell, as the user makes it.</summary>
    Public Sub ClickCell(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
    End Sub
End Module
