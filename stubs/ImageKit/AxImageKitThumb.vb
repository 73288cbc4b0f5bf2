' Stand-in for the ImageKit7 thumbnail ActiveX control AxIMAGEKIT7THUMBLib.AxImageKitThumb, its
' event argument classes and handler delegates, as far as the program uses them (frmImageThumb,
' frmImageMount). A WinForms control, not an AxHost (AxHost cannot be shown under Mono); the
' thumbnails are made with System.Drawing.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports AxIMAGEKIT7Lib

Namespace AxIMAGEKIT7THUMBLib

    Public Class _IImageKitThumbEvents_KeyDownEvent
        Public keyCode As Short
        Public Sub New(ByVal keyCode As Short)
            Me.keyCode = keyCode
        End Sub
    End Class
    ''' <summary>
    ''' This class and the other empty argument classes below have no fields and only the default
    ''' constructor, while the AxImp-generated wrapper classes they imitate hold the event's
    ''' parameters as public fields set by their constructor.
    ''' </summary>
    Public Class _IImageKitThumbEvents_KeyPressEvent
    End Class
    Public Class _IImageKitThumbEvents_KeyUpEvent
    End Class
    Public Class _IImageKitThumbEvents_MouseDownEvent
    End Class
    Public Class _IImageKitThumbEvents_MouseMoveEvent
    End Class
    Public Class _IImageKitThumbEvents_MouseUpEvent
    End Class
    Public Class _IImageKitThumbEvents_StartLoadFileEvent
    End Class
    ''' <summary>imageNumber: the entry loaded last (1-based); maxImage: how many entries there are.</summary>
    Public Class _IImageKitThumbEvents_EndLoadFileEvent
        Public imageNumber As Integer
        Public maxImage As Integer
        Public Sub New(ByVal imageNumber As Integer, ByVal maxImage As Integer)
            Me.imageNumber = imageNumber
            Me.maxImage = maxImage
        End Sub
    End Class
    ''' <summary>imageNumber 0 with empty names when nothing is selected.</summary>
    Public Class _IImageKitThumbEvents_SelectFileEvent
        Public imageNumber As Integer
        Public pathName As String
        Public fileName As String
        Public Sub New(ByVal imageNumber As Integer, ByVal pathName As String, ByVal fileName As String)
            Me.imageNumber = imageNumber
            Me.pathName = pathName
            Me.fileName = fileName
        End Sub
    End Class
    Public Class _IImageKitThumbEvents_MouseMoveOnThumbEvent
    End Class
    Public Class _IImageKitThumbEvents_ShowThumbImageEvent
    End Class
    ''' <summary>fileName: the dropped file's bare name; the name the handler leaves here is the entry's name.</summary>
    Public Class _IImageKitThumbEvents_DropFileInThumbEvent
        Public fileName As String
        Public Sub New(ByVal fileName As String)
            Me.fileName = fileName
        End Sub
    End Class

    Public Delegate Sub _IImageKitThumbEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_KeyDownEvent)
    Public Delegate Sub _IImageKitThumbEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_KeyPressEvent)
    Public Delegate Sub _IImageKitThumbEvents_KeyUpEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_KeyUpEvent)
    Public Delegate Sub _IImageKitThumbEvents_MouseDownEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_MouseDownEvent)
    Public Delegate Sub _IImageKitThumbEvents_MouseMoveEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_MouseMoveEvent)
    Public Delegate Sub _IImageKitThumbEvents_MouseUpEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_MouseUpEvent)
    Public Delegate Sub _IImageKitThumbEvents_StartLoadFileEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_StartLoadFileEvent)
    Public Delegate Sub _IImageKitThumbEvents_EndLoadFileEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_EndLoadFileEvent)
    Public Delegate Sub _IImageKitThumbEvents_SelectFileEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_SelectFileEvent)
    Public Delegate Sub _IImageKitThumbEvents_MouseMoveOnThumbEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_MouseMoveOnThumbEvent)
    Public Delegate Sub _IImageKitThumbEvents_ShowThumbImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_ShowThumbImageEvent)
    Public Delegate Sub _IImageKitThumbEvents_DropFileInThumbEventHandler(ByVal sender As Object, ByVal e As _IImageKitThumbEvents_DropFileInThumbEvent)

    ''' <summary>
    ''' Lists the files of FilePath that FileExt names (extensions, or file names) and shows them as
    ''' thumbnails in two columns with their names below. Entries are numbered from 1. A click selects
    ''' one; files dropped on the control are added as entries; a thumbnail can be dragged out as a
    ''' file (onto an AxImageKit).
    ''' </summary>
    Public Class AxImageKitThumb
        Inherits Control
        Implements ISupportInitialize

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event KeyDownEvent As _IImageKitThumbEvents_KeyDownEventHandler
        Public Event KeyPressEvent As _IImageKitThumbEvents_KeyPressEventHandler
        Public Event KeyUpEvent As _IImageKitThumbEvents_KeyUpEventHandler
        Public Event MouseDownEvent As _IImageKitThumbEvents_MouseDownEventHandler
        Public Event MouseMoveEvent As _IImageKitThumbEvents_MouseMoveEventHandler
        Public Event MouseUpEvent As _IImageKitThumbEvents_MouseUpEventHandler
        Public Event StartLoadFile As _IImageKitThumbEvents_StartLoadFileEventHandler
        Public Event EndLoadFile As _IImageKitThumbEvents_EndLoadFileEventHandler
        Public Event SelectFile As _IImageKitThumbEvents_SelectFileEventHandler
        Public Event MouseMoveOnThumb As _IImageKitThumbEvents_MouseMoveOnThumbEventHandler
        Public Event ShowThumbImage As _IImageKitThumbEvents_ShowThumbImageEventHandler
        Public Event DropFileInThumb As _IImageKitThumbEvents_DropFileInThumbEventHandler

        Private Const Columns As Integer = 2
        Private Const Gap As Integer = 4

        Private Class Entry
            Public PathName As String
            Public FileName As String
            ''' <summary>Nothing when System.Drawing cannot read the file (e.g. .P21).</summary>
            Public Thumb As Bitmap
        End Class

        Private ReadOnly mEntries As New List(Of Entry)
        Private mSelected As Integer
        Private mDragFrom As Point
        Private mDragArmed As Boolean
        Private mDragging As Boolean
        Private mImageSize As Integer = 100
        Private ReadOnly mScroll As New VScrollBar()

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            AllowDrop = True
            Padding = New Padding(2)
            mScroll.Dock = DockStyle.Right
            AddHandler mScroll.ValueChanged, Sub(sender As Object, e As EventArgs) Invalidate()
            Controls.Add(mScroll)
        End Sub

        ''' <summary>The designers assign the saved ActiveX state; there is none to apply here.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        ''' <summary>Folder to list, as the program writes it (with "\"; a trailing one is allowed).</summary>
        Public Property FilePath As String = ""
        ''' <summary>";"-list of extensions ("JPG;TIF") or of file names ("A.JPG;B.TIF"); empty lists nothing.</summary>
        Public Property FileExt As String = ""

        Public Property TextColor As Color = Color.Black
        Public Property TextBackColor As Color = Color.White
        Public Property TextTransparent As Boolean = True
        Public Property SelectTextColor As Color = Color.White
        Public Property SelectTextBackColor As Color = Color.Navy
        Public Property SelectTextTransparent As Boolean = False
        ''' <summary>True empties the list before dropped files are added.</summary>
        Public Property ClearOnLoad As Boolean
        ''' <summary>Kept but not used: dragging thumbnails out is governed by EnableDragSource.</summary>
        Public Property EnableOLEDrag As Boolean
        ''' <summary>Arrow keys reach the control (and its KeyDownEvent) instead of moving the focus.</summary>
        Public Property EnableArrowKeys As Boolean = True
        ''' <summary>Dropped files are accepted.</summary>
        Public Property EnableDragTarget As Boolean = True
        ''' <summary>A thumbnail can be dragged out as a file.</summary>
        Public Property EnableDragSource As Boolean = True

        ''' <summary>Largest side of a thumbnail in pixels (smaller when the column is narrower).</summary>
        Public Property ImageSize As Integer
            Get
                Return mImageSize
            End Get
            Set(ByVal value As Integer)
                mImageSize = value
                UpdateScroll()
            End Set
        End Property

        Public ReadOnly Property ColCount As Integer
            Get
                Return Columns
            End Get
        End Property

        ''' <summary>Rows that fit in the visible area.</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return Math.Max(1, ViewArea.Height \ CellSize.Height)
            End Get
        End Property

        ''' <summary>The entry (1-based) that ThumbArrayFileName and ThumbArrayPathName read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ThumbArrayNum As Integer

        Public ReadOnly Property ThumbArrayFileName As String
            Get
                If ThumbArrayNum < 1 OrElse ThumbArrayNum > mEntries.Count Then Return ""
                Return mEntries(ThumbArrayNum - 1).FileName
            End Get
        End Property

        ''' <summary>The entry's folder, without a trailing separator.</summary>
        Public ReadOnly Property ThumbArrayPathName As String
            Get
                If ThumbArrayNum < 1 OrElse ThumbArrayNum > mEntries.Count Then Return ""
                Return mEntries(ThumbArrayNum - 1).PathName
            End Get
        End Property

        ''' <summary>Makes the list from FilePath and FileExt (file names in FileExt's order, else by name).</summary>
        Public Sub GetFiles()
            ClearEntries()
            Dim folder As String = ImageTable.LocalPath(FilePath)
            If FileExt = "" OrElse Not Directory.Exists(folder) Then Return
            Dim pathName As String = FilePath.TrimEnd("\"c, "/"c)
            Dim names As String() = Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToArray()
            Dim items As String() = ExtItems()
            If items.Any(Function(item) item.Contains(".")) Then
                For Each item As String In items
                    Dim found As String = names.FirstOrDefault(Function(n) String.Equals(n, item, StringComparison.OrdinalIgnoreCase))
                    If found IsNot Nothing Then mEntries.Add(New Entry With {.PathName = pathName, .FileName = found})
                Next
            Else
                For Each n As String In names.Where(AddressOf Listed)
                    mEntries.Add(New Entry With {.PathName = pathName, .FileName = n})
                Next
            End If
        End Sub

        ''' <summary>Makes the thumbnails of the list and shows them; raises StartLoadFile and EndLoadFile.</summary>
        Public Sub Display()
            RaiseEvent StartLoadFile(Me, New _IImageKitThumbEvents_StartLoadFileEvent())
            For Each item As Entry In mEntries
                If item.Thumb Is Nothing Then item.Thumb = MakeThumb(Path.Combine(ImageTable.LocalPath(item.PathName), item.FileName))
            Next
            UpdateScroll()
            RaiseEvent EndLoadFile(Me, New _IImageKitThumbEvents_EndLoadFileEvent(mEntries.Count, mEntries.Count))
        End Sub

        ''' <summary>Removes entry n from the view (the file stays); later entries move up one.</summary>
        Public Sub Delete(ByVal n As Integer)
            If n < 1 OrElse n > mEntries.Count Then Return
            mEntries(n - 1).Thumb?.Dispose()
            mEntries.RemoveAt(n - 1)
            If mSelected = n Then
                mSelected = 0
            ElseIf mSelected > n Then
                mSelected -= 1
            End If
            UpdateScroll()
        End Sub

        ''' <summary>Selects entry n, shows it, and raises SelectFile for the selection it leaves.</summary>
        Public Function SelectImage(ByVal n As Integer) As Boolean
            Dim ok As Boolean = n >= 1 AndAlso n <= mEntries.Count
            If ok Then
                mSelected = n
                ScrollToEntry(n)
                Invalidate()
            End If
            RaiseSelectFile()
            Return ok
        End Function

        Public Function DeSelectImage(ByVal n As Integer) As Boolean
            If n < 1 OrElse n <> mSelected Then Return False
            mSelected = 0
            Invalidate()
            Return True
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Function ExtItems() As String()
            Return FileExt.Split(";"c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToArray()
        End Function

        ''' <summary>Whether FileExt takes this file name (by name or by extension).</summary>
        Private Function Listed(ByVal fileName As String) As Boolean
            Dim ext As String = Path.GetExtension(fileName).TrimStart("."c)
            Return ExtItems().Any(Function(item) String.Equals(item, If(item.Contains("."), fileName, ext), StringComparison.OrdinalIgnoreCase))
        End Function

        Private Sub ClearEntries()
            For Each item As Entry In mEntries
                item.Thumb?.Dispose()
            Next
            mEntries.Clear()
            mSelected = 0
            UpdateScroll()
        End Sub

        Private Function MakeThumb(ByVal fileName As String) As Bitmap
            Try
                Using img As Bitmap = ImageTable.LoadBitmap(fileName)
                    Dim scale As Double = Math.Min(1.0, mImageSize / Math.Max(img.Width, img.Height))
                    Dim thumb As New Bitmap(Math.Max(1, CInt(img.Width * scale)), Math.Max(1, CInt(img.Height * scale)))
                    Using gr As Graphics = Graphics.FromImage(thumb)
                        gr.InterpolationMode = InterpolationMode.HighQualityBilinear
                        gr.DrawImage(img, New Rectangle(0, 0, thumb.Width, thumb.Height))
                    End Using
                    Return thumb
                End Using
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException
                Return Nothing
            End Try
        End Function

        ''' <summary>Where the thumbnails go: inside the border, left of the scroll bar.</summary>
        Private ReadOnly Property ViewArea As Rectangle
            Get
                Return New Rectangle(Padding.Left, Padding.Top, Math.Max(1, ClientSize.Width - Padding.Horizontal - mScroll.Width), Math.Max(1, ClientSize.Height - Padding.Vertical))
            End Get
        End Property

        ''' <summary>Side of the square picture area of a cell.</summary>
        Private ReadOnly Property BoxSize As Integer
            Get
                Return Math.Max(8, Math.Min(mImageSize, ViewArea.Width \ Columns - 2 * Gap))
            End Get
        End Property

        Private ReadOnly Property CellSize As Size
            Get
                Return New Size(Math.Max(1, ViewArea.Width \ Columns), BoxSize + Font.Height + 3 * Gap)
            End Get
        End Property

        Private Function CellBounds(ByVal n As Integer) As Rectangle
            Dim cell As Size = CellSize
            Dim view As Rectangle = ViewArea
            Return New Rectangle(view.Left + ((n - 1) Mod Columns) * cell.Width, view.Top + ((n - 1) \ Columns) * cell.Height - mScroll.Value, cell.Width, cell.Height)
        End Function

        ''' <summary>The entry under a client point, 0 for none.</summary>
        Private Function HitTest(ByVal pt As Point) As Integer
            If Not ViewArea.Contains(pt) Then Return 0
            For n As Integer = 1 To mEntries.Count
                If CellBounds(n).Contains(pt) Then Return n
            Next
            Return 0
        End Function

        ''' <summary>Fits the scroll bar to the rows of entries and repaints.</summary>
        Private Sub UpdateScroll()
            Dim total As Integer = ((mEntries.Count + Columns - 1) \ Columns) * CellSize.Height
            Dim visible As Integer = ViewArea.Height
            mScroll.Maximum = Math.Max(0, total - 1)
            mScroll.LargeChange = visible
            mScroll.SmallChange = Math.Max(1, CellSize.Height \ 4)
            mScroll.Enabled = total > visible
            ScrollTo(mScroll.Value)
            Invalidate()
        End Sub

        Private Sub ScrollTo(ByVal offset As Integer)
            mScroll.Value = Math.Max(0, Math.Min(offset, mScroll.Maximum - mScroll.LargeChange + 1))
        End Sub

        Private Sub ScrollToEntry(ByVal n As Integer)
            Dim cell As Rectangle = CellBounds(n)
            Dim view As Rectangle = ViewArea
            If cell.Top < view.Top Then
                ScrollTo(mScroll.Value - (view.Top - cell.Top))
            ElseIf cell.Bottom > view.Bottom Then
                ScrollTo(mScroll.Value + (cell.Bottom - view.Bottom))
            End If
        End Sub

        Private Sub RaiseSelectFile()
            If mSelected = 0 Then
                RaiseEvent SelectFile(Me, New _IImageKitThumbEvents_SelectFileEvent(0, "", ""))
            Else
                Dim item As Entry = mEntries(mSelected - 1)
                RaiseEvent SelectFile(Me, New _IImageKitThumbEvents_SelectFileEvent(mSelected, item.PathName, item.FileName))
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScroll()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If mScroll.Enabled Then ScrollTo(mScroll.Value - e.Delta * CellSize.Height \ 240)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            e.Graphics.SetClip(ViewArea)
            Dim box As Integer = BoxSize
            For n As Integer = 1 To mEntries.Count
                Dim cell As Rectangle = CellBounds(n)
                If Not cell.IntersectsWith(e.ClipRectangle) Then Continue For
                Dim item As Entry = mEntries(n - 1)
                Dim selected As Boolean = (n = mSelected)
                Dim area As New Rectangle(cell.Left + (cell.Width - box) \ 2, cell.Top + Gap, box, box)
                If item.Thumb Is Nothing Then
                    e.Graphics.DrawRectangle(Pens.Gray, area)
                    TextRenderer.DrawText(e.Graphics, Path.GetExtension(item.FileName).TrimStart("."c).ToUpperInvariant(), Font, area, Color.Gray, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                Else
                    Dim scale As Double = Math.Min(1.0, box / Math.Max(item.Thumb.Width, item.Thumb.Height))
                    Dim w As Integer = Math.Max(1, CInt(item.Thumb.Width * scale))
                    Dim h As Integer = Math.Max(1, CInt(item.Thumb.Height * scale))
                    e.Graphics.DrawImage(item.Thumb, New Rectangle(area.Left + (box - w) \ 2, area.Top + (box - h) \ 2, w, h))
                End If
                If selected Then
                    Using pen As New Pen(SelectTextBackColor, 2)
                        e.Graphics.DrawRectangle(pen, Rectangle.Inflate(area, 2, 2))
                    End Using
                End If
                Dim caption As New Rectangle(cell.Left + Gap, area.Bottom + Gap, cell.Width - 2 * Gap, Font.Height)
                If Not If(selected, SelectTextTransparent, TextTransparent) Then
                    Using brush As New SolidBrush(If(selected, SelectTextBackColor, TextBackColor))
                        e.Graphics.FillRectangle(brush, caption)
                    End Using
                End If
                TextRenderer.DrawText(e.Graphics, item.FileName, Font, caption, If(selected, SelectTextColor, TextColor),
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            Next
        End Sub

        ''' <summary>A press selects the entry under the mouse (or none) and raises SelectFile, then MouseDownEvent.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            mSelected = HitTest(e.Location)
            Invalidate()
            RaiseSelectFile()
            RaiseEvent MouseDownEvent(Me, New _IImageKitThumbEvents_MouseDownEvent())
            mDragArmed = (e.Button = MouseButtons.Left AndAlso mSelected > 0)
            mDragFrom = e.Location
        End Sub

        ''' <summary>Dragging a selected thumbnail hands its file out as a file drop.</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not mDragArmed OrElse Not EnableDragSource OrElse e.Button <> MouseButtons.Left OrElse mSelected = 0 Then Return
            Dim drag As Size = SystemInformation.DragSize
            If Math.Abs(e.X - mDragFrom.X) < drag.Width AndAlso Math.Abs(e.Y - mDragFrom.Y) < drag.Height Then Return
            mDragArmed = False
            Dim item As Entry = mEntries(mSelected - 1)
            Dim data As New DataObject(DataFormats.FileDrop, New String() {Path.Combine(ImageTable.LocalPath(item.PathName), item.FileName)})
            mDragging = True
            Try
                DoDragDrop(data, DragDropEffects.Copy)
            Finally
                mDragging = False
            End Try
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mDragArmed = False
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                    If EnableArrowKeys Then Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New _IImageKitThumbEvents_KeyDownEvent(CShort(e.KeyCode)))
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            MyBase.OnDragEnter(e)
            If EnableDragTarget AndAlso Not mDragging AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
        End Sub

        ''' <summary>
        ''' Each dropped file that FileExt takes is added as the last entry; then EndLoadFile reports it
        ''' and DropFileInThumb hands its name to the program, which may rename or Delete the entry.
        ''' </summary>
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim files As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
            If files Is Nothing Then Return
            Dim accepted As String() = files.Where(Function(f) IO.File.Exists(f) AndAlso Listed(Path.GetFileName(f))).ToArray()
            If accepted.Length > 0 AndAlso ClearOnLoad Then ClearEntries()
            For Each f As String In accepted
                RaiseEvent StartLoadFile(Me, New _IImageKitThumbEvents_StartLoadFileEvent())
                Dim item As New Entry With {.PathName = Path.GetDirectoryName(f), .FileName = Path.GetFileName(f), .Thumb = MakeThumb(f)}
                mEntries.Add(item)
                UpdateScroll()
                RaiseEvent EndLoadFile(Me, New _IImageKitThumbEvents_EndLoadFileEvent(mEntries.Count, mEntries.Count))
                Dim args As New _IImageKitThumbEvents_DropFileInThumbEvent(item.FileName)
                RaiseEvent DropFileInThumb(Me, args)
                If mEntries.Contains(item) Then item.FileName = args.fileName
                Invalidate()
            Next
        End Sub
    End Class

End Namespace
