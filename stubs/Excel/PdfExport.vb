' Stand-in for Excel's PDF export (Workbook.ExportAsFixedFormat of Microsoft.Office.Interop.Excel):
' the text of each visible sheet is laid out on A4 pages by the cells' positions and drawn with
' PDFsharp, in the IPA Gothic font of Debian's fonts-ipafont-gothic for every font the sheet names.
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace Microsoft.Office.Interop.Excel

    Friend Class IpaGothicResolver
        Implements IFontResolver

        Friend Const FontFile As String = "/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf"

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo("IPAGothic", isBold, isItalic)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(FontFile)
        End Function
    End Class

    Friend Module PdfExport

        Friend Sub Write(book As Workbook, target As String)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New IpaGothicResolver()
            Using doc As New PdfDocument()
                For i As Integer = 0 To book.Book.NumberOfSheets - 1
                    If Not book.Book.IsSheetHidden(i) Then DrawSheet(doc, book, book.Wrap(book.Book.GetSheetAt(i)))
                Next
                If doc.PageCount = 0 Then doc.AddPage()
                doc.Save(target)
            End Using
        End Sub

        ''' <summary>
        ''' Rows go down the page and on to the next one when full; the used columns are scaled down
        ''' together to fit the page width. Text runs on over empty cells to its right, as on screen.
        ''' </summary>
        Private Sub DrawSheet(doc As PdfDocument, book As Workbook, ws As Worksheet)
            Dim sh As ISheet = ws.Sheet
            Dim texts As New Dictionary(Of Long, String)
            Dim lastRow As Integer = -1, lastCol As Integer = -1
            For r As Integer = 0 To sh.LastRowNum
                Dim row As IRow = sh.GetRow(r)
                If row Is Nothing Then Continue For
                For Each cell As ICell In row
                    Dim t As String = book.CellText(cell)
                    If t = "" Then Continue For
                    texts(CLng(r) << 16 Or cell.ColumnIndex) = t
                    lastRow = Math.Max(lastRow, r)
                    lastCol = Math.Max(lastCol, cell.ColumnIndex)
                Next
            Next
            If lastRow < 0 Then Return

            Dim landscape As Boolean = sh.PrintSetup.Landscape
            ' The page is always A4, whatever paper size the sheet sets, unlike Excel, which
            ' prints on that paper size.
            Dim pageW As Double = If(landscape, 842, 595), pageH As Double = If(landscape, 595, 842)
            Dim mLeft As Double = sh.GetMargin(MarginType.LeftMargin) * 72, mTop As Double = sh.GetMargin(MarginType.TopMargin) * 72
            Dim mRight As Double = sh.GetMargin(MarginType.RightMargin) * 72, mBottom As Double = sh.GetMargin(MarginType.BottomMargin) * 72
            Dim colX(lastCol + 1) As Double
            For c As Integer = 1 To lastCol + 1
                colX(c) = colX(c - 1) + ws.ColWidth(c - 1)
            Next
            ' Columns are scaled down to fit the page width, while Excel at its set zoom would
            ' carry extra columns on to further pages; the sheet's Zoom and fit-to-pages settings
            ' and its manual page breaks are not read here.
            Dim scale As Double = Math.Min(1.0, (pageW - mLeft - mRight) / Math.Max(1.0, colX(lastCol + 1)))
            Dim rightEdge As Double = pageW - mRight

            Dim gfx As XGraphics = Nothing
            Dim y As Double = 0
            Try
                For r As Integer = 0 To lastRow
                    Dim h As Double = ws.RowHeight(r) * scale
                    If gfx Is Nothing OrElse y + h > pageH - mBottom Then
                        If gfx IsNot Nothing Then gfx.Dispose()
                        Dim page As PdfPage = doc.AddPage()
                        page.Width = XUnit.FromPoint(pageW)
                        page.Height = XUnit.FromPoint(pageH)
                        gfx = XGraphics.FromPdfPage(page)
                        y = mTop
                    End If
                    For c As Integer = 0 To lastCol
                        Dim t As String = Nothing
                        If Not texts.TryGetValue(CLng(r) << 16 Or c, t) Then Continue For
                        Dim cell As ICell = sh.GetRow(r).GetCell(c)
                        Dim st As ICellStyle = cell.CellStyle
                        Dim x As Double = mLeft + colX(c) * scale
                        Dim w As Double = (colX(c + 1) - colX(c)) * scale, hh As Double = h
                        Dim reg As CellRangeAddress = ws.MergedAt(r, c)
                        Dim align As XStringAlignment = XStringAlignment.Near
                        Select Case st.Alignment
                            Case HorizontalAlignment.Center, HorizontalAlignment.CenterSelection : align = XStringAlignment.Center
                            Case HorizontalAlignment.Right : align = XStringAlignment.Far
                            Case HorizontalAlignment.General
                                If cell.CellType = CellType.Numeric Then align = XStringAlignment.Far
                        End Select
                        If reg IsNot Nothing Then
                            w = (colX(Math.Min(reg.LastColumn + 1, lastCol + 1)) - colX(c)) * scale
                            For rr As Integer = r + 1 To reg.LastRow
                                hh += ws.RowHeight(rr) * scale
                            Next
                        ElseIf align = XStringAlignment.Near Then
                            Dim nc As Integer = c + 1
                            Do While nc <= lastCol AndAlso Not texts.ContainsKey(CLng(r) << 16 Or nc) AndAlso ws.MergedAt(r, nc) Is Nothing
                                nc += 1
                            Loop
                            w = If(nc > lastCol, rightEdge - x, (colX(nc) - colX(c)) * scale)
                        End If
                        Dim f As IFont = st.GetFont(book.Book)
                        Dim font As New XFont("IPAGothic", Math.Max(1.0, f.FontHeightInPoints * scale),
                                              If(f.IsBold, XFontStyleEx.Bold, XFontStyleEx.Regular), New XPdfFontOptions(PdfFontEncoding.Unicode))
                        Dim format As New XStringFormat With {.Alignment = align}
                        Select Case st.VerticalAlignment
                            Case VerticalAlignment.Top : format.LineAlignment = XLineAlignment.Near
                            Case VerticalAlignment.Center : format.LineAlignment = XLineAlignment.Center
                            Case Else : format.LineAlignment = XLineAlignment.Far
                        End Select
                        Dim box As New XRect(x, y, w, hh)
                        Dim state As XGraphicsState = gfx.Save()
                        gfx.IntersectClip(box)
                        ' Only the text is drawn, in black and on a single line. Cell fills,
                        ' borders, pictures, font colours, the header and footer and text wrapping
                        ' are left out, unlike Excel's export.
                        gfx.DrawString(t.Replace(vbLf, " "), font, XBrushes.Black, box, format)
                        gfx.Restore(state)
                    Next
                    y += h
                Next
            Finally
                If gfx IsNot Nothing Then gfx.Dispose()
            End Try
        End Sub

    End Module

End Namespace
