' Stand-in for Excel's Shapes and Shape objects (Microsoft.Office.Interop.Excel): AddPicture embeds an
' image file in the NPOI sheet, anchored at the cells under the given position and size in points.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    Public Class Shapes
        Private ReadOnly mSheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            mSheet = sheet
        End Sub

        ''' <summary>
        ''' The picture is always embedded. JPEG and PNG go in as they are; other image files are
        ''' turned into PNG first.
        ''' </summary>
        Public Function AddPicture(Filename As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState,
                                   Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Dim path As String = Workbook.LocalPath(Filename)
            Dim data As Byte() = File.ReadAllBytes(path)
            Dim kind As PictureType = PictureType.PNG
            Select Case System.IO.Path.GetExtension(path).ToLowerInvariant()
                Case ".jpg", ".jpeg", ".jpe"
                    kind = PictureType.JPEG
                Case ".png"
                Case Else
                    Using img As System.Drawing.Image = System.Drawing.Image.FromFile(path), ms As New MemoryStream()
                        img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        data = ms.ToArray()
                    End Using
            End Select
            Dim wb As IWorkbook = mSheet.Book.Book
            Dim index As Integer = wb.AddPicture(data, kind)
            Dim sh As ISheet = mSheet.Sheet
            Dim drawing As IDrawing = If(sh.DrawingPatriarch, sh.CreateDrawingPatriarch())
            Dim x1 = Locate(Left, True), y1 = Locate(Top, False)
            Dim x2 = Locate(Left + Width, True), y2 = Locate(Top + Height, False)
            Dim anchor As IClientAnchor = drawing.CreateAnchor(x1.Item2, y1.Item2, x2.Item2, y2.Item2, x1.Item1, y1.Item1, x2.Item1, y2.Item1)
            anchor.AnchorType = AnchorType.MoveAndResize
            drawing.CreatePicture(anchor, index)
            Return New Shape()
        End Function

        ''' <summary>
        ''' The column (or row) under a distance in points, and the offset into it in the anchor's
        ''' units: 1/1024 of the column width and 1/256 of the row height in .xls, EMU in .xlsx.
        ''' </summary>
        Private Function Locate(pos As Double, across As Boolean) As Tuple(Of Integer, Integer)
            Dim ver = mSheet.Book.Book.SpreadsheetVersion
            Dim last As Integer = If(across, ver.LastColumnIndex, ver.LastRowIndex)
            Dim i As Integer = 0, start As Double = 0, size As Double
            Do
                size = If(across, mSheet.ColWidth(i), mSheet.RowHeight(i))
                If start + size > pos OrElse i = last Then Exit Do
                start += size
                i += 1
            Loop
            Dim offset As Double = pos - start
            If TypeOf mSheet.Book.Book Is HSSFWorkbook Then
                Return Tuple.Create(i, CInt(Math.Min(If(across, 1023, 255), If(size > 0, offset / size, 0) * If(across, 1024, 256))))
            End If
            Return Tuple.Create(i, CInt(offset * 12700))
        End Function
    End Class

    ''' <summary>The picture added; the program calls nothing on it.</summary>
    Public Class Shape
        Friend Sub New()
        End Sub
    End Class

End Namespace
