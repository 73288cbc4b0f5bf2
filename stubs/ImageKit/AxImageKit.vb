' Stand-in for the ImageKit7 image ActiveX control AxIMAGEKIT7Lib.AxImageKit and its Effect,
' PrintDraw and File objects, as far as the program uses them (the photo composition of
' frmImageMount). A WinForms control, not an AxHost (AxHost cannot be shown under Mono); the image
' work is done with System.Drawing.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Namespace AxIMAGEKIT7Lib

    ''' <summary>
    ''' Shows its current image (ImageHandle) fitted to its size, and loads an image file dropped on
    ''' it or on one of its child controls (the slots hold a caption asking for a drop).
    ''' </summary>
    Public Class AxImageKit
        Inherits Control
        Implements ISupportInitialize

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event KeyDownEvent As _IImageKitEvents_KeyDownEventHandler
        Public Event KeyPressEvent As _IImageKitEvents_KeyPressEventHandler
        Public Event KeyUpEvent As _IImageKitEvents_KeyUpEventHandler
        Public Event MouseDownEvent As _IImageKitEvents_MouseDownEventHandler
        Public Event MouseMoveEvent As _IImageKitEvents_MouseMoveEventHandler
        Public Event MouseUpEvent As _IImageKitEvents_MouseUpEventHandler
        Public Event StartDispImage As _IImageKitEvents_StartDispImageEventHandler
        Public Event EndDispImage As _IImageKitEvents_EndDispImageEventHandler
        Public Event GetDragDropFileName As _IImageKitEvents_GetDragDropFileNameEventHandler
        Public Event ScrollDispImage As _IImageKitEvents_ScrollDispImageEventHandler
        Public Event MouseWheelUpImage As _IImageKitEvents_MouseWheelUpImageEventHandler
        Public Event MouseWheelDownImage As _IImageKitEvents_MouseWheelDownImageEventHandler
        Public Event MouseDownSelectLayerImage As _IImageKitEvents_MouseDownSelectLayerImageEventHandler
        Public Event MouseUpSelectLayerImage As _IImageKitEvents_MouseUpSelectLayerImageEventHandler
        Public Event MouseDownImage As _IImageKitEvents_MouseDownImageEventHandler
        Public Event MouseUpImage As _IImageKitEvents_MouseUpImageEventHandler
        Public Event MouseMoveImage As _IImageKitEvents_MouseMoveImageEventHandler
        Public Event Progress As _IImageKitEvents_ProgressEventHandler
        Public Event StartLoad As _IImageKitEvents_StartLoadEventHandler
        Public Event EndLoad As _IImageKitEvents_EndLoadEventHandler
        Public Event StartSave As _IImageKitEvents_StartSaveEventHandler
        Public Event EndSave As _IImageKitEvents_EndSaveEventHandler
        Public Event BeforeScan As _IImageKitEvents_BeforeScanEventHandler
        Public Event Scanning As _IImageKitEvents_ScanningEventHandler
        Public Event AfterScan As _IImageKitEvents_AfterScanEventHandler
        Public Event StartRasterToVector As EventHandler
        Public Event EndRasterToVector As EventHandler
        Public Event SelEditFunc As _IImageKitEvents_SelEditFuncEventHandler
        Public Event SelEditObj As _IImageKitEvents_SelEditObjEventHandler
        Public Event StartPopUpMenu As _IImageKitEvents_StartPopUpMenuEventHandler
        Public Event EndPopUpMenu As EventHandler
        Public Event EditToolBar As _IImageKitEvents_EditToolBarEventHandler
        Public Event PanWindowEvent As _IImageKitEvents_PanWindowEventHandler
        Public Event ClickOnPanWindow As _IImageKitEvents_ClickOnPanWindowEventHandler
        Public Event MagnifierMouseDown As _IImageKitEvents_MagnifierMouseDownEventHandler
        Public Event MagnifierMouseMove As _IImageKitEvents_MagnifierMouseMoveEventHandler
        Public Event MagnifierMouseUp As _IImageKitEvents_MagnifierMouseUpEventHandler
        Public Event StartVectorToRaster As EventHandler
        Public Event EndVectorToRaster As EventHandler

        Private mImageHandle As Integer

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            AllowDrop = True
            Effect = New ImageKitEffect(Me)
            PrintDraw = New ImageKitPrintDraw()
            File = New ImageKitFile(Me)
        End Sub

        ''' <summary>The designers assign the saved ActiveX state; there is none to apply here.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property Effect As ImageKitEffect
        Public ReadOnly Property PrintDraw As ImageKitPrintDraw
        Public ReadOnly Property File As ImageKitFile

        ''' <summary>The current image; 0 = none. Setting it shows that image.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ImageHandle As Integer
            Get
                Return mImageHandle
            End Get
            Set(ByVal value As Integer)
                mImageHandle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Resolution that SetDpi stamps on the current image.</summary>
        Public Property Xdpi As Integer
        Public Property Ydpi As Integer

        ''' <summary>Size and colour depth of the current image, as read by GetImageType.</summary>
        Public ReadOnly Property ImageWidth As Integer
        Public ReadOnly Property ImageHeight As Integer
        Public ReadOnly Property BitCount As Integer

        Friend ReadOnly Property CurrentImage As Bitmap
            Get
                Return ImageTable.GetBitmap(mImageHandle)
            End Get
        End Property

        ''' <summary>
        ''' Makes a new image of the given size filled with the colour (r, g, b) and returns its handle.
        ''' The colour type is taken as full colour (24 bits) whatever its value: the program asks for
        ''' a white canvas to paste colour photos onto.
        ''' </summary>
        Public Function CreateImage(ByVal width As Integer, ByVal height As Integer, ByVal colorType As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Integer
            Dim bmp As New Bitmap(width, height, PixelFormat.Format24bppRgb)
            Using gr As Graphics = Graphics.FromImage(bmp)
                gr.Clear(Color.FromArgb(r, g, b))
            End Using
            Return ImageTable.Add(bmp)
        End Function

        Public Function SetDpi() As Boolean
            Dim bmp As Bitmap = CurrentImage
            If bmp Is Nothing Then Return False
            bmp.SetResolution(Xdpi, Ydpi)
            Return True
        End Function

        ''' <summary>Reads size, colour depth and resolution of the current image into the properties.</summary>
        Public Function GetImageType() As Boolean
            Dim bmp As Bitmap = CurrentImage
            If bmp Is Nothing Then
                _ImageWidth = 0
                _ImageHeight = 0
                _BitCount = 0
                Return False
            End If
            _ImageWidth = bmp.Width
            _ImageHeight = bmp.Height
            _BitCount = Image.GetPixelFormatSize(bmp.PixelFormat)
            Xdpi = CInt(bmp.HorizontalResolution)
            Ydpi = CInt(bmp.VerticalResolution)
            Return True
        End Function

        Public Sub FreeMemory(ByVal handle As Integer)
            ImageTable.Free(handle)
            Invalidate()
        End Sub

        Friend Sub OnProgress()
            RaiseEvent Progress(Me, New _IImageKitEvents_ProgressEvent())
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim bmp As Bitmap = CurrentImage
            If bmp Is Nothing OrElse ClientSize.Width <= 0 OrElse ClientSize.Height <= 0 Then Return
            Dim scale As Double = Math.Min(ClientSize.Width / bmp.Width, ClientSize.Height / bmp.Height)
            Dim w As Integer = Math.Max(1, CInt(bmp.Width * scale))
            Dim h As Integer = Math.Max(1, CInt(bmp.Height * scale))
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
            e.Graphics.DrawImage(bmp, New Rectangle((ClientSize.Width - w) \ 2, (ClientSize.Height - h) \ 2, w, h))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        ''' <summary>A caption label inside the control passes drops on to it.</summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            e.Control.AllowDrop = True
            AddHandler e.Control.DragEnter, Sub(sender As Object, args As DragEventArgs) OnDragEnter(args)
            AddHandler e.Control.DragDrop, Sub(sender As Object, args As DragEventArgs) OnDragDrop(args)
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            MyBase.OnDragEnter(e)
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
        End Sub

        ''' <summary>Loads the first dropped file as the current image, releasing the one it replaces.</summary>
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim files As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
            If files Is Nothing OrElse files.Length = 0 Then Return
            Dim previous As Integer = mImageHandle
            File.FileName = files(0)
            If File.LoadFile(0) AndAlso previous <> 0 Then ImageTable.Free(previous)
        End Sub
    End Class

    ''' <summary>Image operations on the owning control's current image, or on given handles.</summary>
    Public Class ImageKitEffect
        Private ReadOnly mOwner As AxImageKit

        Friend Sub New(ByVal owner As AxImageKit)
            mOwner = owner
        End Sub

        ''' <summary>Resamples the current image to width x height (smoothly when smooth is True).</summary>
        Public Function Resize(ByVal width As Integer, ByVal height As Integer, ByVal smooth As Boolean) As Boolean
            Dim src As Bitmap = mOwner.CurrentImage
            If src Is Nothing OrElse width <= 0 OrElse height <= 0 Then Return False
            Dim dst As New Bitmap(width, height, PixelFormat.Format24bppRgb)
            ImageTable.CopyResolution(src, dst)
            Using gr As Graphics = Graphics.FromImage(dst)
                gr.InterpolationMode = If(smooth, InterpolationMode.HighQualityBicubic, InterpolationMode.NearestNeighbor)
                gr.PixelOffsetMode = PixelOffsetMode.HighQuality
                gr.DrawImage(src, New Rectangle(0, 0, width, height))
            End Using
            ImageTable.Replace(mOwner.ImageHandle, dst)
            mOwner.Invalidate()
            Return True
        End Function

        ''' <summary>
        ''' Converts the current image to full colour (bitCount 24). Other depths are not made here
        ''' and report failure. The flags and the last argument (inversion and the like) are not used.
        ''' </summary>
        Public Function ConvertColor(ByVal bitCount As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal options As Integer) As Boolean
            Dim src As Bitmap = mOwner.CurrentImage
            If src Is Nothing OrElse bitCount <> 24 Then Return False
            Dim dst As New Bitmap(src.Width, src.Height, PixelFormat.Format24bppRgb)
            ImageTable.CopyResolution(src, dst)
            Using gr As Graphics = Graphics.FromImage(dst)
                gr.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height))
            End Using
            ImageTable.Replace(mOwner.ImageHandle, dst)
            mOwner.Invalidate()
            Return True
        End Function

        ''' <summary>
        ''' Pastes image src onto image dst with its top left corner at (x, y), opaque, at its pixel
        ''' size. The colour and flag arguments between are not used.
        ''' </summary>
        Public Function LayerImage(ByVal dst As Integer, ByVal src As Integer, ByVal level As Integer, ByVal flag1 As Boolean,
                                   ByVal r1 As Integer, ByVal g1 As Integer, ByVal b1 As Integer,
                                   ByVal r2 As Integer, ByVal g2 As Integer, ByVal b2 As Integer,
                                   ByVal x As Integer, ByVal y As Integer, ByVal flag2 As Boolean) As Boolean
            Dim dstBmp As Bitmap = ImageTable.GetBitmap(dst)
            Dim srcBmp As Bitmap = ImageTable.GetBitmap(src)
            If dstBmp Is Nothing OrElse srcBmp Is Nothing Then Return False
            Using gr As Graphics = Graphics.FromImage(dstBmp)
                gr.DrawImage(srcBmp, New Rectangle(x, y, srcBmp.Width, srcBmp.Height))
            End Using
            mOwner.Invalidate()
            Return True
        End Function
    End Class

    ''' <summary>Draws text into a box on an image.</summary>
    Public Class ImageKitPrintDraw
        Public Property FontName As String
        Public Property FontSize As Single
        ''' <summary>Kept but not applied: the captions are drawn upright.</summary>
        Public Property CharAngle As Integer
        ''' <summary>Kept but not applied: the program draws one character per box.</summary>
        Public Property CharExtra As Integer
        ''' <summary>2 = horizontal, 3 = vertical.</summary>
        Public Property Direction As Integer
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean
        ''' <summary>0 = left/top, 1 = centre, 2 = right/bottom.</summary>
        Public Property HCentering As Integer
        Public Property VCentering As Integer
        ''' <summary>True draws over the image; False whitens the box first.</summary>
        Public Property Transparent As Boolean
        Public Property Text As String

        Public Sub New()
            ClearProperty()
        End Sub

        Public Sub ClearProperty()
            FontName = ""
            FontSize = 9
            CharAngle = 0
            CharExtra = 0
            Direction = 2
            FontBold = False
            FontItalic = False
            HCentering = 0
            VCentering = 0
            Transparent = True
            Text = ""
        End Sub

        ''' <summary>
        ''' Draws Text in black into the box (x1, y1)-(x2, y2) of image handle. FontSize is in points
        ''' at screen resolution (9 points = 12 pixels), whatever the image's dpi. A font that is not
        ''' installed (the Windows Japanese fonts) is replaced by an installed Japanese font.
        ''' </summary>
        Public Function DrawText(ByVal handle As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer,
                                 ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal device As Integer) As Boolean
            Dim bmp As Bitmap = ImageTable.GetBitmap(handle)
            If bmp Is Nothing Then Return False
            Dim box As New RectangleF(x1, y1, x2 - x1, y2 - y1)
            Dim style As FontStyle = If(FontBold, FontStyle.Bold, FontStyle.Regular) Or If(FontItalic, FontStyle.Italic, FontStyle.Regular)
            Using gr As Graphics = Graphics.FromImage(bmp),
                  fnt As New Font(FontFamilyName(FontName), FontSize * 96.0F / 72.0F, style, GraphicsUnit.Pixel),
                  fmt As New StringFormat(StringFormatFlags.NoClip Or StringFormatFlags.NoWrap)
                gr.TextRenderingHint = TextRenderingHint.AntiAlias
                If Not Transparent Then gr.FillRectangle(Brushes.White, box)
                If Direction = 3 Then fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.DirectionVertical
                fmt.Alignment = Placement(HCentering)
                fmt.LineAlignment = Placement(VCentering)
                gr.DrawString(Text, fnt, Brushes.Black, box, fmt)
            End Using
            Return True
        End Function

        Private Shared Function Placement(ByVal centering As Integer) As StringAlignment
            Select Case centering
                Case 1
                    Return StringAlignment.Center
                Case 2
                    Return StringAlignment.Far
                Case Else
                    Return StringAlignment.Near
            End Select
        End Function

        Private Shared ReadOnly InstalledFonts As New Lazy(Of String())(
            Function()
                Using installed As New InstalledFontCollection()
                    Return installed.Families.Select(Function(f) f.Name).ToArray()
                End Using
            End Function)

        Private Shared Function FontFamilyName(ByVal name As String) As String
            If InstalledFonts.Value.Contains(name) Then Return name
            ' fonts-ipafont-gothic on Debian
            If InstalledFonts.Value.Contains("IPAGothic") Then Return "IPAGothic"
            Return FontFamily.GenericSansSerif.Name
        End Function
    End Class

    ''' <summary>Reads and writes the owning control's current image as a file.</summary>
    Public Class ImageKitFile
        ''' <summary>File types by number: 2 = JPEG is the one the program saves; the rest are this stand-in's own.</summary>
        Private Shared ReadOnly FileTypes As ImageFormat() = {Nothing, ImageFormat.Bmp, ImageFormat.Jpeg, ImageFormat.Tiff, ImageFormat.Png}

        Private ReadOnly mOwner As AxImageKit

        Friend Sub New(ByVal owner As AxImageKit)
            mOwner = owner
        End Sub

        Public Property FileName As String = ""

        ''' <summary>Loads FileName (its first page) as a new image and makes it the current one.</summary>
        Public Function LoadFile(ByVal page As Integer) As Boolean
            If FileName = "" OrElse Not IO.File.Exists(ImageTable.LocalPath(FileName)) Then Return False
            Dim bmp As Bitmap
            Try
                bmp = ImageTable.LoadBitmap(FileName)
            Catch ex As ArgumentException
                Return False ' not an image System.Drawing can read
            End Try
            mOwner.ImageHandle = ImageTable.Add(bmp)
            mOwner.OnProgress()
            Return True
        End Function

        ''' <summary>Saves the current image to FileName in the given file type (2 = JPEG).</summary>
        Public Function SaveFile(ByVal fileType As Integer, ByVal options As Integer) As Boolean
            Dim bmp As Bitmap = mOwner.CurrentImage
            If bmp Is Nothing OrElse FileName = "" OrElse fileType < 1 OrElse fileType >= FileTypes.Length Then Return False
            bmp.Save(ImageTable.LocalPath(FileName), FileTypes(fileType))
            mOwner.OnProgress()
            Return True
        End Function

        ''' <summary>The type number of the image in FileName, 0 when it is none of them or unreadable.</summary>
        Public Function GetImageFileType() As Integer
            Try
                Using img As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(ImageTable.LocalPath(FileName))))
                    For i As Integer = 1 To FileTypes.Length - 1
                        If img.RawFormat.Guid = FileTypes(i).Guid Then Return i
                    Next
                End Using
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is UnauthorizedAccessException
            End Try
            Return 0
        End Function
    End Class

End Namespace
