''' <summary>
''' The images of a facility: drawings and photos registered from 画像設定 (frmDataOut → frmImgShuSel
''' → frmImageSet), the photo viewer (frmImageThumb), the composition (frmImageMount) and the
''' location maps (frmIchiSet, from the top window). Files are picked through Mono's own file dialog
''' and dropped as the ImageKit stand-ins take a file drop.
''' </summary>
Public Class ImageTests
    ''' <summary>
    ''' Relative to a test's folder, so each query and update appends it to the dir that
    ''' TestApp.Init returned.
    ''' </summary>
    Private Const Db As String = "\施設情報.mdb"
    ''' <summary>
    ''' Instance and non-public members: used to reach private fields of Mono's file dialog and the
    ''' protected On... methods of Control and DataGridView, which tests cannot call directly.
    ''' </summary>
    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    ''' <summary>工事 K001 (and K002) and bridge B001 of K001, as the 工事 screen and the entry save store them.</summary>
    Private Shared Sub Facility(ByVal dir As String)
        ' K002 has no facility; the location-map test checks it so the map list can be reopened
        ' for a 工事 with no maps.
        TestApp.Sql(dir & Db, "INSERT INTO KOJI (工事名称, 工事番号, 工事年度, 供用未供用) VALUES ('国道1号橋梁補修工事', 'K001', '2024', '未供用'), ('国道2号橋梁新設工事', 'K002', '2024', '未供用')")
        ' B001 is the only facility. Its 附図対応番号 'B001' and 整理番号１ '20240001' make up the folder
        ' name that Registered builds and the tests assert.
        TestApp.Sql(dir & Db, "INSERT INTO D010橋梁 (工事番号, 工種番号, 路線, 現旧区分Ｃ, 現旧区分, 整理番号１, 附図対応番号, 工事区分Ｃ, 工事区分, 名称, 地建Ｃ, 地建, 事務所Ｃ, 事務所, 出張所Ｃ, 出張所) VALUES ('K001', 'D010', '0010', '1', '現道', '20240001', 'B001', '1', '新設', '第一橋', '03', '関東地方整備局', '12', '東京国道事務所', '05', '品川出張所')")
    End Sub

    ''' <summary>A picture of one colour in the folder src of the test's folder.</summary>
    Private Shared Function Picture(ByVal dir As String, ByVal name As String, ByVal colour As Drawing.Color) As String
        ' Sources go to src, apart from TEMP where the program copies registered files, so a test
        ' can check that a source file is left in place.
        Dim file As String = Path.Combine(dir, "src", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using bmp As New Drawing.Bitmap(160, 120)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(colour)
            End Using
            ' The format follows the extension, and EndsWith is case-sensitive. Only names ending
            ' in ".TIF" are saved as TIFF; all others, including "PHOTO4.JPEG", are saved as JPEG.
            bmp.Save(file, If(name.EndsWith(".TIF"), Drawing.Imaging.ImageFormat.Tiff, Drawing.Imaging.ImageFormat.Jpeg))
        End Using
        Return file
    End Function

    ''' <summary>Files registered for B001 (kind 1 drawings, 2 photos), rows and copies as 画像設定 leaves them.</summary>
    Private Shared Sub Registered(ByVal dir As String, ByVal kind As Integer, ParamArray names As String())
        ' The folder is TEMP/工事/工種/ followed by 附図対応番号, 整理番号１ and the kind. For example, kind 2
        ' gives "B001202400012", the same path the other tests assert.
        Dim folder As String = dir & "/TEMP/K001/D010/B00120240001" & kind
        Directory.CreateDirectory(folder)
        For Each name As String In names
            ' Values are given by position: 工事番号, 工種番号, 附図対応番号, 整理番号１, 種別 and ファイル名, the order in
            ' which Rows later reads back "K001|D010|B001|20240001|1|DRAW1.JPG".
            TestApp.Sql(dir & Db, "INSERT INTO IMAGE VALUES ('K001', 'D010', 'B001', '20240001', " & kind & ", '" & name & "')")
            ' Every pre-registered copy is grey. The source in src stays and is overwritten if a
            ' later Picture call uses the same name.
            File.Copy(Picture(dir, name, Drawing.Color.Gray), Path.Combine(folder, name))
        Next
    End Sub

    ''' <summary>
    ''' Flattens a query's result to one string, with fields joined by "|" and rows by ";". No rows
    ''' give "", which lets the refusal test concatenate two empty tables and compare with "".
    ''' </summary>
    Private Shared Function Rows(ByVal dir As String, ByVal sql As String) As String
        Dim rs As DAO.Recordset = TestApp.Sql(dir & Db, sql)
        Dim list As New List(Of String)
        Do Until rs.EOF
            ' Each field passes through ConvStr before joining, so the string is built from
            ' ConvStr's results and not from the raw field objects.
            list.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) ConvStr(rs.Fields(i).Value))))
            rs.MoveNext()
        Loop
        Return String.Join(";", list)
    End Function

    ''' <summary>The top window; in the 工事 list K001 is selected and checked (or K002 checked).</summary>
    Private Shared Function Start(ByVal dir As String, Optional ByVal checkedRow As Integer = 0) As frmTop
        TestApp.Startup(dir)
        Dim top As frmTop = MyProject.Forms.frmTop
        top.Show()
        ' cbKouji brings up frmMain with the 工事 list, whose first column is the checkbox.
        top.cbKouji.PerformClick()
        ' The checked row and the selected row can differ. With checkedRow 1, K002 is checked
        ' while the click below selects K001 in row 0.
        MyProject.Forms.frmMain.DataGridView1.Item(0, checkedRow).Value = True
        Ui.ClickCell(MyProject.Forms.frmMain.DataGridView1, 1, 0)
        Return top
    End Function

    ''' <summary>
    ''' Closes the 工事 list before disposing the top window.
    ''' </summary>
    Private Shared Sub Finish(ByVal top As frmTop)
        MyProject.Forms.frmMain.Close()
        top.Dispose()
    End Sub

    ''' <summary>
    ''' 画像設定 for B001 as 電子納品データ出力's image button opens it: inside, act runs on frmImageSet.
    ''' Returns the drawing and photo counts the facility list shows afterwards.
    ''' </summary>
    Private Shared Function ImageSet(ByVal top As frmTop, ByVal act As Action(Of frmImageSet)) As String
        ' Filled only inside the frmImgShuSel handler, so it stays "" if that form never opens.
        Dim counts As String = ""
        ' Selects the first facility, opens 画像設定 with cbImgSet, and reads columns 4 and 5 only
        ' after that call has returned. The counts therefore include what act did, for example
        ' "2/2" after two drawings and two photos.
        Ui.Handlers("frmImgShuSel") = Sub(f)
                                          Dim s As frmImgShuSel = DirectCast(f, frmImgShuSel)
                                          Ui.ClickCell(s.DataGridView1, 0, 0)
                                          s.cbImgSet.PerformClick()
                                          counts = s.DataGridView1.Item(4, 0).Value & "/" & s.DataGridView1.Item(5, 0).Value
                                          s.cbBack.PerformClick()
                                      End Sub
        Ui.Handlers("frmImageSet") = Sub(f)
                                         act(DirectCast(f, frmImageSet))
                                         ' If act's own steps already closed the form, no second
                                         ' back press is made.
                                         If f.Visible Then DirectCast(f, frmImageSet).pbBack.PerformClick()
                                     End Sub
        ' frmDataOut is the entry point. Its image button opens the whole frmImgShuSel →
        ' frmImageSet chain, and both handlers above run inside the click.
        top.cbDataOut.PerformClick()
        MyProject.Forms.frmDataOut.pbImage.PerformClick()
        MyProject.Forms.frmDataOut.Close()
        Return counts
    End Function

    ''' <summary>A click on a grid's button cell, then the file dialog it opens answered with file.</summary>
    Private Shared Sub Pick(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer, ByVal file As String)
        ' Mono's file dialog is a form without a name; its owner holds the name box and the Open button.
        Ui.Handlers("") = Sub(f)
                              ' The nameless dialog form keeps a private field "owner" that holds
                              ' the FileDialog. If Mono renamed these private fields, GetField
                              ' would return Nothing and this line would throw.
                              Dim owner As Object = f.GetType().GetField("owner", Flags).GetValue(f)
                              DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(owner), ComboBox).Text = file
                              DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(owner), Button).PerformClick()
                          End Sub
        ' The handler must be in place before this call, because the button cell's click opens the
        ' dialog from inside it. In these grids the button is column 2.
        GetType(DataGridView).GetMethod("OnCellContentClick", Flags).Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>
    ''' The viewer and the composition let messages through while their Load shows the thumbnails
    ''' (DoEvents), so the dialog answerer can reach them before Load is over: act waits for its end.
    ''' </summary>
    Private Shared Function AfterLoad(Of T As Form)(ByVal act As Action(Of T)) As Action(Of Form)
        ' Declared first and assigned after, so the lambda can refer to itself when it retries.
        Dim handler As Action(Of Form) = Nothing
        handler = Sub(f)
                      ' Finding a frame named OnLoad anywhere on the stack means the form was
                      ' reached from a DoEvents inside some Load. The handler then retries 100 ms
                      ' later, and repeats until no OnLoad remains. The check matches the name
                      ' only, so an OnLoad of any form defers it.
                      If New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "OnLoad") Then
                          Dim later As New Timer With {.Interval = 100}
                          AddHandler later.Tick, Sub()
                                                     ' Each timer fires once. It is disposed on its first
                                                     ' Tick, and any further wait starts a new timer.
                                                     later.Dispose()
                                                     handler(f)
                                                 End Sub
                          later.Start()
                      Else
                          act(DirectCast(f, T))
                      End If
                  End Sub
        Return handler
    End Function

    ''' <summary>A file dropped on an image or thumbnail control.</summary>
    Private Shared Sub Drop(ByVal target As Control, ByVal file As String)
        ' A FileDrop data object holding a one-item array, at point 0,0 with no key state, and
        ' Copy as both the allowed and the current effect.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        ' Calls the protected OnDragDrop, so the control's DragDrop handlers run synchronously,
        ' with no drag-enter or drag-over beforehand.
        GetType(Control).GetMethod("OnDragDrop", Flags).Invoke(target, {e})
    End Sub

    Private Shared Sub Press(ByVal target As Control, ByVal key As Keys)
        ' Raises only KeyDown. No KeyPress or KeyUp follows.
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(target, {New KeyEventArgs(key)})
    End Sub

    <Fact>
    Public Sub ImageSetCopiesTwoDrawingsAndTwoPhotosAndWritesTheirRows()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        Dim top As frmTop = Start(dir)
        Dim counts As String = ImageSet(top, Sub(s)
                                                  ' Column 2 of rows 0 and 1 in each grid takes a
                                                  ' file. DataGridView1 holds drawings (kind 1) and
                                                  ' DataGridView2 holds photos (kind 2); a TIFF is
                                                  ' included among the drawings.
                                                  Pick(s.DataGridView1, 2, 0, Picture(dir, "DRAW1.JPG", Drawing.Color.Black))
                                                  Pick(s.DataGridView1, 2, 1, Picture(dir, "DRAW2.TIF", Drawing.Color.Black))
                                                  Pick(s.DataGridView2, 2, 0, Picture(dir, "PHOTO1.JPG", Drawing.Color.Red))
                                                  Pick(s.DataGridView2, 2, 1, Picture(dir, "PHOTO2.JPG", Drawing.Color.Blue))
                                                  s.pbSet.PerformClick()
                                              End Sub)

        Assert.Equal("2/2", counts)
        ' Ordered by 種別 and then name, so the kind-1 drawing rows come before the photos.
        Assert.Equal("K001|D010|B001|20240001|1|DRAW1.JPG;K001|D010|B001|20240001|1|DRAW2.TIF;K001|D010|B001|20240001|2|PHOTO1.JPG;K001|D010|B001|20240001|2|PHOTO2.JPG",
                     Rows(dir, "SELECT * FROM IMAGE ORDER BY 種別, ファイル名"))
        ' The last digit of the folder is the kind: 1 for drawings, 2 for photos.
        Assert.True(File.Exists(dir & "/TEMP/K001/D010/B001202400011/DRAW2.TIF"))
        Assert.True(File.Exists(dir & "/TEMP/K001/D010/B001202400012/PHOTO2.JPG"))
        ' No message box was shown along the way.
        Assert.Empty(Ui.Messages)
        Finish(top)
    End Sub

    <Fact>
    Public Sub ViewerTakesADroppedFileDeletesWithTheDeleteKeyAndRegisters()
        Dim dir As String = TestApp.Init(Sub(ini) ini.SetProfile("Mode", "イメージ作成機能", "OFF"))
        Facility(dir)
        ' DRAW1 and DRAW2 are already in the viewer as images 1 and 2.
        Registered(dir, 1, "DRAW1.JPG", "DRAW2.TIF")
        Dim top As frmTop = Start(dir)
        Dim listed As String = ""
        Ui.Handlers("frmImageThumb") = AfterLoad(Of frmImageThumb)(Sub(t)
                                                                        Assert.Equal("国道1号橋梁補修工事", t.tbKojiName.Text)
                                                                        ' The control-array index matches the kind: 1 gives
                                                                        ' the drawings here, and the next test uses 2 for
                                                                        ' photos.
                                                                        Dim view As AxIMAGEKIT7THUMBLib.AxImageKitThumb = t.ImageKitThumb1(1)
                                                                        Drop(view, Picture(dir, "DRAW3.JPG", Drawing.Color.Navy))
                                                                        ' Indices start at 1. After the drop the list is
                                                                        ' DRAW1, DRAW2, DRAW3, and image 2 selects DRAW2 for
                                                                        ' deletion.
                                                                        view.SelectImage(2)
                                                                        Press(view, Keys.Delete)
                                                                        ' A file dropped and deleted again before registering.
                                                                        Drop(view, Picture(dir, "DRAW4.JPG", Drawing.Color.Navy))
                                                                        ' DRAW1 and DRAW3 remain and DRAW4 is added, so
                                                                        ' image 3 is DRAW4.
                                                                        view.SelectImage(3)
                                                                        Press(view, Keys.Delete)
                                                                        t.pbSet.PerformClick()
                                                                    End Sub)
        ' pbThumb1 opens the drawing viewer from 画像設定. The grid is read after the viewer returns,
        ' so it shows the viewer's registration.
        ImageSet(top, Sub(s)
                          s.pbThumb1.PerformClick()
                          listed = s.DataGridView1.Item(1, 0).Value & "," & s.DataGridView1.Item(1, 1).Value
                      End Sub)

        ' frmImageSet lists what the viewer registered.
        Assert.Equal("DRAW1.JPG,DRAW3.JPG", listed)
        ' DRAW2 loses both its row and its copy, and DRAW4 never gets either.
        Assert.Equal("DRAW1.JPG;DRAW3.JPG", Rows(dir, "SELECT ファイル名 FROM IMAGE WHERE 種別=1 ORDER BY ファイル名"))
        Assert.Equal({"DRAW1.JPG", "DRAW3.JPG"}, Directory.GetFiles(dir & "/TEMP/K001/D010/B001202400011").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
        ' The user's own file stays where it was.
        Assert.True(File.Exists(Path.Combine(dir, "src", "DRAW4.JPG")))
        Assert.Empty(Ui.Messages)
        Finish(top)
    End Sub

    <Fact>
    Public Sub ViewerRefusesALongNameAWrongKindAndADuplicateAndRegistersWhatIsLeft()
        Dim dir As String = TestApp.Init(Sub(ini) ini.SetProfile("Mode", "イメージ作成機能", "OFF"))
        Facility(dir)
        ' DRAW1 is a drawing, so dropping a file of that name among the photos still counts as a
        ' duplicate.
        Registered(dir, 1, "DRAW1.JPG")
        Registered(dir, 2, "PHOTO1.JPG", "PHOTO2.JPG")
        Dim top As frmTop = Start(dir)
        Ui.Handlers("frmImageThumb") = AfterLoad(Of frmImageThumb)(Sub(t)
                                                                        Dim view As AxIMAGEKIT7THUMBLib.AxImageKitThumb = t.ImageKitThumb1(2)
                                                                        ' A name registered as a drawing of the facility.
                                                                        Drop(view, Picture(dir, "DRAW1.JPG", Drawing.Color.Red))
                                                                        ' Each is refused with the name message:
                                                                        ' "PHOTO4.JPEG" has a four-letter extension, and
                                                                        ' "PHOTO_NUMBER3" is longer than eight characters
                                                                        ' and contains an underscore.
                                                                        Drop(view, Picture(dir, "PHOTO4.JPEG", Drawing.Color.Red))
                                                                        Drop(view, Picture(dir, "PHOTO_NUMBER3.JPG", Drawing.Color.Red))
                                                                        ' With all three drops refused, the viewer holds
                                                                        ' PHOTO1 and PHOTO2, and image 1 deletes PHOTO1.
                                                                        view.SelectImage(1)
                                                                        Press(view, Keys.Delete)
                                                                        t.pbSet.PerformClick()
                                                                    End Sub)
        ImageSet(top, Sub(s) s.pbThumb2.PerformClick())

        Assert.Equal("PHOTO2.JPG", Rows(dir, "SELECT ファイル名 FROM IMAGE WHERE 種別=2"))
        Assert.Equal({"PHOTO2.JPG"}, Directory.GetFiles(dir & "/TEMP/K001/D010/B001202400012").Select(Function(f) Path.GetFileName(f)))
        Dim nameError As String = "指定したファイルのファイル名が半角英数字で８文字以内＋拡張子３文字以内の形式となっていません。" & vbCrLf & "ファイル名を修正し再度、行ってください。"
        ' The messages are listed in drop order. The duplicate message breaks lines with vbCr and
        ' the name message with vbCrLf; both are compared exactly.
        Assert.Equal({"既に登録されているファイルです。" & vbCr & vbCr & "ファイルを確認して、" & vbCr & vbCr & "再度、登録し直して下さい。", nameError, nameError}, Ui.Messages)
        Finish(top)
    End Sub

    <Fact>
    Public Sub FourPhotosAreComposedWithTheirCaptionsIntoARegisteredJpeg()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        Dim top As frmTop = Start(dir)
        Dim colours As Drawing.Color() = {Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow}
        Dim after As String = ""
        Ui.Handlers("frmImageMount") = AfterLoad(Of frmImageMount)(Sub(m)
                                                                        Assert.Equal("橋梁", m.lblKoushu.Text)
                                                                        m.cmbPattern.SelectedIndex = 5
                                                                        ' FindString returns the first item that begins with
                                                                        ' "435". That code and 写真 appear later in the
                                                                        ' D01A橋梁図面類 row.
                                                                        m.cmbZumen.SelectedIndex = m.cmbZumen.FindString("435")
                                                                        m.cmbDataKbn(0).SelectedIndex = 1
                                                                        For i As Short = 0 To 3
                                                                            ' Slot i gets photo i+1 in colours(i): red, lime,
                                                                            ' blue and yellow, the colours the centre checks
                                                                            ' expect.
                                                                            Drop(m.ImgGazou(i), Picture(dir, "PHOTO" & (i + 1) & ".JPG", colours(i)))
                                                                        Next
                                                                        ' Captions go on slots 0 and 3 only. The second slot
                                                                        ' has none, so the band above it must stay free of
                                                                        ' ink.
                                                                        m.txtComment(0).Text = "第一橋　全景"
                                                                        m.txtComment(3).Text = "Ｐ１橋脚"
                                                                        ' Entered without an extension; the sheet is stored
                                                                        ' as BRG1PH01.JPG.
                                                                        m.txtFileName.Text = "BRG1PH01"
                                                                        m.pbRun.PerformClick()
                                                                        ' Thumbnail 1 is the new sheet, since nothing was
                                                                        ' registered before it.
                                                                        m.ImgImgThumb.ThumbArrayNum = 1
                                                                        ' Reads the state after composing. A handle of 0
                                                                        ' shows slot 0 has been emptied, and lblNotes(0) is
                                                                        ' visible again.
                                                                        after = m.ImgGazou(0).ImageHandle & " " & m.lblNotes(0).Visible & " " & m.ImgImgThumb.ThumbArrayFileName
                                                                        m.Command1.PerformClick()
                                                                    End Sub)
        ' Here the photo button of 画像設定 leads to the composition, and the counts are not used.
        ImageSet(top, Sub(s) s.pbThumb2.PerformClick())

        ' The slots are emptied for the next sheet, which lists with the registered ones.
        Assert.Equal("0 True BRG1PH01.JPG", after)
        Using sheet As New Drawing.Bitmap(dir & "/TEMP/K001/D010/B001202400012/BRG1PH01.JPG")
            Assert.Equal(New Drawing.Size(1864, 1164), sheet.Size)
            ' 2 x 2 cells of 887 x 507 with the photos grown to 676 x 507, the top two bottom-aligned.
            Dim centres As Drawing.Point() = {New Drawing.Point(579, 313), New Drawing.Point(1285, 313), New Drawing.Point(579, 850), New Drawing.Point(1285, 850)}
            ' A channel difference below 60 in total allows for JPEG loss. For example, red read
            ' as (250, 4, 3) differs by 12.
            For i As Integer = 0 To 3
                Dim c As Drawing.Color = sheet.GetPixel(centres(i).X, centres(i).Y)
                Assert.True(Math.Abs(CInt(c.R) - colours(i).R) + Math.Abs(CInt(c.G) - colours(i).G) + Math.Abs(CInt(c.B) - colours(i).B) < 60, "photo " & i & ": " & c.ToString())
            Next
            ' Caption 0 above the first photo, caption 3 under the fourth, none above the second.
            Dim ink = Function(x As Integer, y As Integer) Enumerable.Range(x, 300).Any(Function(px) Enumerable.Range(y, 12).Any(Function(py) sheet.GetPixel(px, py).GetBrightness() < 0.5))
            ' The first photo spans x 241 to 917 (579 ± 338), so this band starts at its left
            ' edge. The second photo starts at 947.
            Assert.True(ink(241, 45))
            Assert.True(ink(947, 1107))
            Assert.False(ink(947, 45))
        End Using
        Assert.Equal("K001|D010|B001|20240001|2|BRG1PH01.JPG", Rows(dir, "SELECT * FROM IMAGE"))
        ' The D01A row combines the facility's own columns (路線, 整理番号１, 工事区分, 事務所, 名称) with the
        ' composition's choices: 435, 写真, the sheet's name, and 整理番号２ 0001.
        Assert.Equal("K001|D010|0010|20240001|B001|0001|1|新設|435|写真|第一橋|BRG1PH01.JPG|東京国道事務所",
                     Rows(dir, "SELECT 工事番号, 工種番号, 路線, 整理番号１, 附図対応番号, 整理番号２, 工事区分Ｃ, 工事区分, 図面種別Ｃ, 図面種別, 施設名称, ファイル名, 事務所 FROM D01A橋梁図面類"))
        Assert.Empty(Ui.Messages)
        Finish(top)
    End Sub

    <Fact>
    Public Sub CompositionIsRefusedWithAnEmptySlotOrNoFileName()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        Dim top As frmTop = Start(dir)
        Ui.Handlers("frmImageMount") = AfterLoad(Of frmImageMount)(Sub(m)
                                                                        m.cmbPattern.SelectedIndex = 2
                                                                        m.cmbZumen.SelectedIndex = m.cmbZumen.FindString("435")
                                                                        m.cmbDataKbn(0).SelectedIndex = 1
                                                                        Drop(m.ImgGazou(0), Picture(dir, "PHOTO1.JPG", Drawing.Color.Red))
                                                                        ' The first run has only slot 0 filled and gives the
                                                                        ' first message. The second run has two slots but an
                                                                        ' empty name and gives the second.
                                                                        m.pbRun.PerformClick()
                                                                        Drop(m.ImgGazou(1), Picture(dir, "PHOTO2.JPG", Drawing.Color.Blue))
                                                                        m.txtFileName.Text = ""
                                                                        m.pbRun.PerformClick()
                                                                        m.Command1.PerformClick()
                                                                    End Sub)
        ImageSet(top, Sub(s) s.pbThumb2.PerformClick())

        Assert.Equal({"画像が全てセットされておりません。", "ファイル名を入力してください。"}, Ui.Messages)
        ' Neither table gains a row, so the two empty results concatenate to "".
        Assert.Equal("", Rows(dir, "SELECT * FROM IMAGE") & Rows(dir, "SELECT * FROM D01A橋梁図面類"))
        ' A refused run creates no TEMP folder at all.
        Assert.False(Directory.Exists(dir & "/TEMP"))
        Finish(top)
    End Sub

    <Fact>
    Public Sub DeletingPhotosInImageSetRemovesAComposedOneAndMarksAnImportedOne撤去()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        ' Both photos are registered, and the D01A rows below differ in 工事区分Ｃ and 工事区分. The
        ' results differ too: COMP1's row is deleted, while OLD1's row stays and becomes 撤去.
        Registered(dir, 2, "COMP1.JPG", "OLD1.JPG")
        TestApp.Sql(dir & Db, "INSERT INTO D01A橋梁図面類 (工事番号, 工種番号, 附図対応番号, 整理番号１, 整理番号２, 工事区分Ｃ, 工事区分, 図面種別Ｃ, ファイル名) VALUES ('K001', 'D010', 'B001', '20240001', '0001', '1', '新設', '435', 'COMP1.JPG'), ('K001', 'D010', 'B001', '20240001', '0002', '2', '改良', '435', 'OLD1.JPG')")
        Dim top As frmTop = Start(dir)
        ' Yes answers both delete confirmations.
        Ui.Answer = DialogResult.Yes
        Dim counts As String = ImageSet(top, Sub(s)
                                                  ' Neither can be replaced by another file.
                                                  GetType(DataGridView).GetMethod("OnCellContentClick", Flags).Invoke(s.DataGridView2, {New DataGridViewCellEventArgs(2, 0)})
                                                  GetType(DataGridView).GetMethod("OnCellContentClick", Flags).Invoke(s.DataGridView2, {New DataGridViewCellEventArgs(2, 1)})
                                                  ' The second pass still finds OLD1 at row 1, so a
                                                  ' deletion leaves the grid's rows in place.
                                                  For row As Integer = 0 To 1
                                                      s.DataGridView2.CurrentCell = s.DataGridView2.Item(1, row)
                                                      Ui.ClickCell(s.DataGridView2, 1, row)
                                                      s.pbSyasinDel.PerformClick()
                                                  Next
                                              End Sub)

        ' Both photos leave the counts, even though OLD1's D01A row remains.
        Assert.Equal("0/0", counts)
        Assert.Equal("OLD1.JPG|3|撤去", Rows(dir, "SELECT ファイル名, 工事区分Ｃ, 工事区分 FROM D01A橋梁図面類"))
        Assert.Empty(Directory.GetFiles(dir & "/TEMP/K001/D010/B001202400012"))
        Assert.Equal({"合成済みのイメージファイルを変更することはできません!", "取り込まれた既存のイメージファイルを変更することはできません!",
                      "'COMP1.JPG'の図面情報を" & vbCr & vbCr & "削除してもよろしいですか。", "'OLD1.JPG'の図面情報を" & vbCr & vbCr & "削除してもよろしいですか。"}, Ui.Messages)
        Finish(top)
    End Sub

    <Fact>
    Public Sub LocationMapsOfTheSelectedKoujiAreCopiedInOrderAndOneIsDeleted()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        ' K001 is selected, K002 checked.
        Dim top As frmTop = Start(dir, 1)
        Dim maps As String() = {"MAP1.PDF", "MAP2.PDF"}.Select(Function(n)
                                                                   ' Minimal PDF text, written straight into the test
                                                                   ' folder rather than src.
                                                                   File.WriteAllText(Path.Combine(dir, n), "%PDF-1.4" & vbLf & "%%EOF" & vbLf)
                                                                   Return Path.Combine(dir, n)
                                                               End Function).ToArray()
        Ui.Answer = DialogResult.Yes
        Ui.Handlers("frmIchiSet") = Sub(f)
                                        Dim s As frmIchiSet = DirectCast(f, frmIchiSet)
                                        Pick(s.DataGridView1, 2, 0, maps(0))
                                        Pick(s.DataGridView1, 2, 1, maps(1))
                                        s.pbSet.PerformClick()
                                    End Sub
        top.cbIchiSet.PerformClick()
        ' Location maps are kind 3 and keyed by 工事番号 alone. 整理番号１ records the picking order, 1 and
        ' 2.
        Assert.Equal("K001|1|MAP1.PDF;K001|2|MAP2.PDF", Rows(dir, "SELECT 工事番号, 整理番号１, ファイル名 FROM IMAGE WHERE 種別=3 ORDER BY 整理番号１"))
        ' Maps are copied into the 工事's own folder, not into a facility subfolder.
        Assert.True(File.Exists(dir & "/TEMP/K001/MAP1.PDF"))

        Ui.Handlers("frmIchiSet") = Sub(f)
                                        Dim s As frmIchiSet = DirectCast(f, frmIchiSet)
                                        s.DataGridView1.CurrentCell = s.DataGridView1.Item(1, 0)
                                        Ui.ClickCell(s.DataGridView1, 1, 0)
                                        s.pbIchizuDel.PerformClick()
                                        s.pbBack.PerformClick()
                                    End Sub
        top.cbIchiSet.PerformClick()

        ' MAP2 keeps 整理番号１ 2 after MAP1 is deleted; the numbers are not closed up.
        Assert.Equal("K001|2|MAP2.PDF", Rows(dir, "SELECT 工事番号, 整理番号１, ファイル名 FROM IMAGE WHERE 種別=3"))
        Assert.Equal({"MAP2.PDF"}, Directory.GetFiles(dir & "/TEMP/K001").Select(Function(f) Path.GetFileName(f)))
        ' The checked 工事 is the 工事 list's again.
        Assert.Equal("K002", gsKoji_no(0))
        Assert.Equal(2, Ui.Messages.Count)
        ' Index 1 is the deletion confirmation; the first message is not checked.
        Assert.StartsWith("'MAP1.PDF'の位置図情報を", Ui.Messages(1))

        ' Reopened for K002, which has no maps, the list shows none of K001's.
        Dim listed As String = "?"
        ' Selects K002 in row 1, which has no maps.
        Ui.ClickCell(MyProject.Forms.frmMain.DataGridView1, 1, 1)
        Ui.Handlers("frmIchiSet") = Sub(f)
                                        Dim s As frmIchiSet = DirectCast(f, frmIchiSet)
                                        ' Joins column 1 of every row, so any listed name makes
                                        ' the result non-empty.
                                        listed = String.Concat(s.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) ConvStr(r.Cells(1).Value)))
                                        s.pbBack.PerformClick()
                                    End Sub
        top.cbIchiSet.PerformClick()
        Assert.Equal("", listed)
        Finish(top)
    End Sub

    <Fact>
    Public Sub ImageSetFromTheEntryScreenRegistersUnderItsKoujiAndReturnsToIt()
        Dim dir As String = TestApp.Init()
        Facility(dir)
        ' Starts without the top window; the 工事 list is shown directly and K001 is selected.
        TestApp.Startup(dir)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        Ui.ClickCell(main.DataGridView1, 1, 0)
        ' B001 in its entry screen, as 修正 opens it.
        giOyaKoFlg = 0
        giOyaPos = 0
        giShisetu = 1
        gtypeSisetuKey.kojiNo = "K001"
        gtypeSisetuKey.FuzuNo = "B001"
        gtypeSisetuKey.Seri1 = "20240001"
        ' Must succeed for the entry screen to open on B001.
        Assert.True(GetKoTableName())
        Dim entry As frmShisetuSet2 = MyProject.Forms.frmShisetuSet2
        entry.Show()
        Ui.Handlers("frmImageSet") = Sub(f)
                                         Dim s As frmImageSet = DirectCast(f, frmImageSet)
                                         Assert.Equal("第一橋", s.tbShisetuName.Text)
                                         Pick(s.DataGridView1, 2, 0, Picture(dir, "DRAW1.JPG", Drawing.Color.Black))
                                         s.pbSet.PerformClick()
                                     End Sub
        ' From the entry screen, cbImgSet opens 画像設定 directly, without frmImgShuSel.
        entry.cbImgSet.PerformClick()

        Assert.Equal("K001|D010|B001|20240001|1|DRAW1.JPG", Rows(dir, "SELECT * FROM IMAGE"))
        Assert.True(File.Exists(dir & "/TEMP/K001/D010/B001202400011/DRAW1.JPG"))
        ' The entry screen is still showing after 画像設定 closes.
        Assert.True(entry.Visible)
        entry.Dispose()
        main.Close()
    End Sub
End Class
