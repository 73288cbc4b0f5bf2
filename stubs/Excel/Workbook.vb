' Stand-in for Excel's Workbook object (Microsoft.Office.Interop.Excel): the workbook is an NPOI
' workbook held in memory, .xls through HSSF and .xlsx through XSSF, and keeps that format when saved.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Book As IWorkbook
        Friend ReadOnly SourcePath As String
        Friend ReadOnly Window As New Window
        Private ReadOnly mWrappers As New Dictionary(Of ISheet, Worksheet)
        Private ReadOnly mStyles As New Dictionary(Of String, ICellStyle)
        Private mFormatter As DataFormatter
        Private mEvaluator As IFormulaEvaluator

        Friend Sub New(app As Application, path As String)
            Me.App = app
            SourcePath = LocalPath(path)
            Book = WorkbookFactory.Create(New MemoryStream(File.ReadAllBytes(SourcePath)))
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return App
            End Get
        End Property

        ''' <summary>Writes the workbook in the format it was opened in, replacing any file there.</summary>
        Public Sub SaveAs(Filename As Object)
            Write(LocalPath(CStr(Filename)))
        End Sub

        ''' <summary>Closes without saving unless SaveChanges is True.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso CBool(SaveChanges) Then
                Write(SourcePath)
            End If
            App.Workbooks.OpenBooks.Remove(Me)
        End Sub

        ''' <summary>Writes the text of every visible sheet to a PDF file (see PdfExport.vb).</summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Optional Filename As Object = Nothing,
                                       Optional Quality As Object = Nothing, Optional IncludeDocProperties As Object = Nothing,
                                       Optional IgnorePrintAreas As Object = Nothing, Optional From As Object = Nothing,
                                       Optional [To] As Object = Nothing, Optional OpenAfterPublish As Object = Nothing)
            Dim target As String
            If Filename Is Nothing OrElse TypeOf Filename Is System.Reflection.Missing Then
                target = Path.ChangeExtension(SourcePath, ".pdf")
            Else
                target = LocalPath(CStr(Filename))
            End If
            PdfExport.Write(Me, target)
        End Sub

        Friend Sub Write(path As String)
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                Book.Write(fs, True)
            End Using
        End Sub

        ''' <summary>One wrapper per NPOI sheet, so the same sheet is always the same object.</summary>
        Friend Function Wrap(sheet As ISheet) As Worksheet
            Dim ws As Worksheet = Nothing
            If Not mWrappers.TryGetValue(sheet, ws) Then
                ws = New Worksheet(Me, sheet)
                mWrappers(sheet) = ws
            End If
            Return ws
        End Function

        Friend Function SheetIndex(name As String) As Integer
            For i As Integer = 0 To Book.NumberOfSheets - 1
                If String.Equals(Book.GetSheetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Gives the cell a style like its own with one change. The styles made are kept by
        ''' (original style, change), so repeated changes reuse them instead of filling the file.
        ''' </summary>
        Friend Sub Restyle(cell As ICell, key As String, change As Action(Of ICellStyle))
            Dim k As String = cell.CellStyle.Index & "|" & key
            Dim st As ICellStyle = Nothing
            If Not mStyles.TryGetValue(k, st) Then
                st = Book.CreateCellStyle()
                st.CloneStyleFrom(cell.CellStyle)
                change(st)
                mStyles(k) = st
                mStyles(st.Index & "|" & key) = st
            End If
            cell.CellStyle = st
        End Sub

        ''' <summary>
        ''' Solid fill; .xls takes the nearest colour of its palette (by distance in RGB), .xlsx the
        ''' colour itself.
        ''' </summary>
        Friend Sub SetFill(st As ICellStyle, r As Byte, g As Byte, b As Byte)
            If TypeOf Book Is HSSFWorkbook Then
                Dim palette As HSSFPalette = DirectCast(Book, HSSFWorkbook).GetCustomPalette()
                Dim best As Short = 8, bestDistance As Integer = Integer.MaxValue
                For i As Short = 8 To 63
                    Dim t As Byte() = palette.GetColor(i).GetTriplet()
                    Dim d As Integer = (CInt(t(0)) - r) ^ 2 + (CInt(t(1)) - g) ^ 2 + (CInt(t(2)) - b) ^ 2
                    If d < bestDistance Then best = i : bestDistance = d
                Next
                st.FillForegroundColor = best
            Else
                DirectCast(st, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(New Byte() {r, g, b}))
            End If
            st.FillPattern = FillPattern.SolidForeground
        End Sub

        ''' <summary>Fill colour of a style as red, green, blue; Nothing when it has no solid fill.</summary>
        Friend Function GetFill(st As ICellStyle) As Byte()
            If st.FillPattern <> FillPattern.SolidForeground Then Return Nothing
            If TypeOf Book Is HSSFWorkbook Then
                Dim c = DirectCast(Book, HSSFWorkbook).GetCustomPalette().GetColor(st.FillForegroundColor)
                Return If(c Is Nothing, Nothing, c.GetTriplet())
            End If
            Dim xc = DirectCast(st, XSSFCellStyle).FillForegroundXSSFColor
            Return If(xc Is Nothing, Nothing, xc.RGB)
        End Function

        ''' <summary>Points the style at a font like its own with another name and/or size.</summary>
        Friend Sub SetFont(st As ICellStyle, name As String, size As Double)
            Dim f As IFont = st.GetFont(Book)
            If name Is Nothing Then name = f.FontName
            Dim height As Short = If(size > 0, CShort(Math.Round(size * 20)), CShort(f.FontHeight))
            Dim nf As IFont = Book.FindFont(f.IsBold, f.Color, height, name, f.IsItalic, f.IsStrikeout, f.TypeOffset, f.Underline)
            If nf Is Nothing Then
                nf = Book.CreateFont()
                nf.IsBold = f.IsBold
                nf.Color = f.Color
                nf.FontHeight = height
                nf.FontName = name
                nf.IsItalic = f.IsItalic
                nf.IsStrikeout = f.IsStrikeout
                nf.TypeOffset = f.TypeOffset
                nf.Underline = f.Underline
                nf.Charset = f.Charset
            End If
            st.SetFont(nf)
        End Sub

        ''' <summary>The text a cell shows, formatted by its number format.</summary>
        Friend Function CellText(cell As ICell) As String
            If cell Is Nothing Then Return ""
            If mFormatter Is Nothing Then
                mFormatter = New DataFormatter()
                mEvaluator = Book.GetCreationHelper().CreateFormulaEvaluator()
            End If
            mEvaluator.ClearAllCachedResultValues()
            Return mFormatter.FormatCellValue(cell, mEvaluator)
        End Function

        ''' <summary>Paths arrive written for Windows.</summary>
        Friend Shared Function LocalPath(p As String) As String
            Return p.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        ''' <summary>The error Excel raises for a failed method (HRESULT 0x800A03EC).</summary>
        Friend Shared Function Failed(message As String) As COMException
            Return New COMException(message, &H800A03EC)
        End Function
    End Class

End Namespace
