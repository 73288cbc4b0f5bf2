' Stand-in for Excel's Range, Interior and Font objects (Microsoft.Office.Interop.Excel): a block of
' cells of an NPOI sheet. Formatting goes to a copy of each cell's style (see Workbook.Restyle) and,
' as in Excel, covers the whole merged area of a merged cell.
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Sheet = sheet
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        ''' <summary>Cells(r, c): the cell at that 1-based position counted from the range's corner.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer = R1 + CInt(RowIndex) - 1, c As Integer = C1 + CInt(ColumnIndex) - 1
                Return New Range(Sheet, r, c, r, c)
            End Get
        End Property

        ''' <summary>
        ''' Setting writes every cell of the range but the hidden ones of merged areas. An object with
        ''' a Value property (a database field) gives its value; Null and "" leave the cell blank.
        ''' Getting gives the value of the first cell.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim cell As ICell = Sheet.GetCell(R1, C1, False)
                If cell Is Nothing Then Return Nothing
                Select Case If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
                    Case CellType.Numeric : Return cell.NumericCellValue
                    Case CellType.String : Return cell.StringCellValue
                    Case CellType.Boolean : Return cell.BooleanCellValue
                    Case Else : Return Nothing
                End Select
            End Get
            Set(value As Object)
                Dim v As Object = value
                Do While v IsNot Nothing AndAlso Not (TypeOf v Is String OrElse TypeOf v Is DBNull OrElse TypeOf v Is Date OrElse TypeOf v Is Decimal OrElse v.GetType().IsPrimitive)
                    Dim p = v.GetType().GetProperty("Value", System.Type.EmptyTypes)
                    If p Is Nothing Then Exit Do
                    v = p.GetValue(v, Nothing)
                Loop
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        Dim reg As CellRangeAddress = Sheet.MergedAt(r, c)
                        If reg IsNot Nothing AndAlso (reg.FirstRow <> r OrElse reg.FirstColumn <> c) Then Continue For
                        Dim cell As ICell = Sheet.GetCell(r, c, True)
                        If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                            cell.SetCellType(CellType.Blank)
                        ElseIf TypeOf v Is String Then
                            cell.SetCellValue(CStr(v))
                        ElseIf TypeOf v Is Boolean Then
                            cell.SetCellValue(CBool(v))
                        ElseIf TypeOf v Is Date Then
                            cell.SetCellValue(CDate(v))
                            If cell.CellStyle.DataFormat = 0 Then
                                Dim fmt As Short = Sheet.Book.Book.CreateDataFormat().GetFormat("yyyy/m/d")
                                Sheet.Book.Restyle(cell, "date", Sub(st) st.DataFormat = fmt)
                            End If
                        ElseIf IsNumeric(v) AndAlso Not TypeOf v Is Char Then
                            cell.SetCellValue(CDbl(v))
                        Else
                            cell.SetCellValue(v.ToString())
                        End If
                    Next
                Next
            End Set
        End Property

        ''' <summary>The text the first cell shows, formatted by its number format.</summary>
        Public ReadOnly Property Text As Object
            Get
                Return Sheet.Book.CellText(Sheet.GetCell(R1, C1, False))
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1 + 1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1 + 1
            End Get
        End Property

        ''' <summary>Distance in points from the left edge of column A.</summary>
        Public ReadOnly Property Left As Object
            Get
                Return Sheet.ColLeft(C1)
            End Get
        End Property

        ''' <summary>Distance in points from the top edge of row 1.</summary>
        Public ReadOnly Property Top As Object
            Get
                Return Sheet.RowTop(R1)
            End Get
        End Property

        ''' <summary>Makes the first cell the active cell of its sheet.</summary>
        Public Sub [Select]()
            Sheet.Sheet.ActiveCell = New CellAddress(R1, C1)
        End Sub

        ''' <summary>The merged area the first cell belongs to, or that cell alone.</summary>
        Public ReadOnly Property MergeArea As Range
            Get
                Dim reg As CellRangeAddress = Sheet.MergedAt(R1, C1)
                If reg Is Nothing Then Return New Range(Sheet, R1, C1, R1, C1)
                Return New Range(Sheet, reg.FirstRow, reg.FirstColumn, reg.LastRow, reg.LastColumn)
            End Get
        End Property

        ''' <summary>Whether the cells are locked once the sheet is protected.</summary>
        Public Property Locked As Object
            Get
                Dim cell As ICell = Sheet.GetCell(R1, C1, False)
                Return cell Is Nothing OrElse cell.CellStyle.IsLocked
            End Get
            Set(value As Object)
                Dim isOn As Boolean = CBool(value)
                Restyle("locked:" & isOn, Sub(st) st.IsLocked = isOn)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>Changes the style of every cell of the range, grown to the merged areas it touches.</summary>
        Friend Sub Restyle(key As String, change As Action(Of ICellStyle))
            Dim top As Integer = R1, left As Integer = C1, bottom As Integer = R2, right As Integer = C2
            For Each reg As CellRangeAddress In Sheet.Sheet.MergedRegions
                If reg.FirstRow <= bottom AndAlso reg.LastRow >= top AndAlso reg.FirstColumn <= right AndAlso reg.LastColumn >= left Then
                    top = Math.Min(top, reg.FirstRow) : left = Math.Min(left, reg.FirstColumn)
                    bottom = Math.Max(bottom, reg.LastRow) : right = Math.Max(right, reg.LastColumn)
                End If
            Next
            For r As Integer = top To bottom
                For c As Integer = left To right
                    Sheet.Book.Restyle(Sheet.GetCell(r, c, True), key, change)
                Next
            Next
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly mRange As Range

        Friend Sub New(range As Range)
            mRange = range
        End Sub

        ''' <summary>Solid fill colour as Excel gives it: red + green * 256 + blue * 65536.</summary>
        Public Property Color As Object
            Get
                Dim cell As ICell = mRange.Sheet.GetCell(mRange.R1, mRange.C1, False)
                Dim rgb As Byte() = If(cell Is Nothing, Nothing, mRange.Sheet.Book.GetFill(cell.CellStyle))
                If rgb Is Nothing Then Return &HFFFFFF
                Return CInt(rgb(0)) + CInt(rgb(1)) * 256 + CInt(rgb(2)) * 65536
            End Get
            Set(value As Object)
                Dim bgr As Integer = CInt(value)
                Dim r As Byte = CByte(bgr And &HFF), g As Byte = CByte((bgr >> 8) And &HFF), b As Byte = CByte((bgr >> 16) And &HFF)
                mRange.Restyle("fill:" & bgr, Sub(st) mRange.Sheet.Book.SetFill(st, r, g, b))
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly mRange As Range

        Friend Sub New(range As Range)
            mRange = range
        End Sub

        Private ReadOnly Property First As IFont
            Get
                Dim cell As ICell = mRange.Sheet.GetCell(mRange.R1, mRange.C1, False)
                Dim wb As IWorkbook = mRange.Sheet.Book.Book
                Return If(cell Is Nothing, wb.GetFontAt(0), cell.CellStyle.GetFont(wb))
            End Get
        End Property

        Public Property Name As Object
            Get
                Return First.FontName
            End Get
            Set(value As Object)
                Dim n As String = CStr(value)
                mRange.Restyle("font:" & n, Sub(st) mRange.Sheet.Book.SetFont(st, n, 0))
            End Set
        End Property

        ''' <summary>Size in points.</summary>
        Public Property Size As Object
            Get
                Return First.FontHeightInPoints
            End Get
            Set(value As Object)
                Dim s As Double = CDbl(value)
                mRange.Restyle("size:" & s, Sub(st) mRange.Sheet.Book.SetFont(st, Nothing, s))
            End Set
        End Property
    End Class

End Namespace
