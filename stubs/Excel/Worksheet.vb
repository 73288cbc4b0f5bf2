' Stand-in for Excel's Worksheet object (Microsoft.Office.Interop.Excel), over an NPOI sheet: copies
' named and placed as Excel places them, deletion, protection, cell ranges by address or defined name.
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS.Crypt
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As ISheet

        Private Shared ReadOnly CopyNumber As New Regex("^(.*) \((\d+)\)$")
        Private Shared ReadOnly Address As New Regex("^\$?([A-Za-z]{1,3})\$?(\d+)(?::\$?([A-Za-z]{1,3})\$?(\d+))?$")
        Private Shared ReadOnly SheetRef As New Regex("^(?:'((?:[^']|'')+)'|([^'!]+))!(.+)$")

        Friend Sub New(book As Workbook, sheet As ISheet)
            Me.Book = book
            Me.Sheet = sheet
        End Sub

        Private ReadOnly Property Index0 As Integer
            Get
                Return Book.Book.GetSheetIndex(Sheet)
            End Get
        End Property

        Public Property Name As String
            Get
                Return Sheet.SheetName
            End Get
            Set(value As String)
                Book.Book.SetSheetName(Index0, value)
            End Set
        End Property

        ''' <summary>
        ''' Copies the sheet before or after another sheet of the workbook (Missing counts as not
        ''' given). The copy is named as Excel names it: "X" or "X (n)" becomes "X (m)" with m the
        ''' lowest free number from 2. Styles, merged cells and protection come with the sheet; names
        ''' that point at the sheet are given to the copy as its own names.
        ''' </summary>
        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Dim b As Worksheet = TryCast(Before, Worksheet)
            Dim a As Worksheet = TryCast(After, Worksheet)
            ' When neither Before nor After is given, this stub throws. Excel instead puts the
            ' copy into a new workbook of its own.
            If b Is Nothing AndAlso a Is Nothing Then Throw Workbook.Failed("Copy needs Before or After.")
            Dim wb As IWorkbook = Book.Book
            Dim m As Match = CopyNumber.Match(Name)
            Dim baseName As String = If(m.Success, m.Groups(1).Value, Name)
            Dim newName As String = Nothing
            For n As Integer = 2 To Integer.MaxValue
                Dim suffix As String = " (" & n & ")"
                newName = If(baseName.Length + suffix.Length > 31, baseName.Substring(0, 31 - suffix.Length), baseName) & suffix
                If Book.SheetIndex(newName) < 0 Then Exit For
            Next
            Dim clone As ISheet = wb.CloneSheet(Index0)
            wb.SetSheetName(wb.GetSheetIndex(clone), newName)
            clone.IsSelected = False
            Dim pos As Integer = If(b IsNot Nothing, b.Index0, a.Index0 + 1)
            wb.SetSheetOrder(newName, pos)
            CopyNames(Book.Wrap(clone))
        End Sub

        Private Sub CopyNames(target As Worksheet)
            Dim wb As IWorkbook = Book.Book
            Dim srcIdx As Integer = Index0, newIdx As Integer = target.Index0
            For Each nm As IName In wb.GetAllNames().ToList()
                If nm.IsFunctionName OrElse nm.IsDeleted OrElse (nm.SheetIndex <> -1 AndAlso nm.SheetIndex <> srcIdx) Then Continue For
                If nm.NameName.StartsWith("Print_", StringComparison.OrdinalIgnoreCase) OrElse nm.NameName.StartsWith("_") Then Continue For
                Dim area As String = RefOnSheet(nm.RefersToFormula, Name)
                If area Is Nothing Then Continue For
                If wb.GetAllNames().Any(Function(x) x.SheetIndex = newIdx AndAlso String.Equals(x.NameName, nm.NameName, StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim copy As IName = wb.CreateName()
                copy.SheetIndex = newIdx
                copy.NameName = nm.NameName
                copy.RefersToFormula = "'" & target.Name.Replace("'", "''") & "'!" & area
            Next
        End Sub

        ''' <summary>The cell part of "Sheet!$A$1" or "'Sheet'!$A$1:$B$2" when Sheet is sheetName.</summary>
        Private Shared Function RefOnSheet(formula As String, sheetName As String) As String
            If formula Is Nothing Then Return Nothing
            Dim m As Match = SheetRef.Match(formula)
            If Not m.Success OrElse Not Address.IsMatch(m.Groups(3).Value) Then Return Nothing
            Dim s As String = If(m.Groups(1).Success, m.Groups(1).Value.Replace("''", "'"), m.Groups(2).Value)
            Return If(String.Equals(s, sheetName, StringComparison.OrdinalIgnoreCase), m.Groups(3).Value, Nothing)
        End Function

        ''' <summary>Removes the sheet and its own names; Excel refuses to remove the last sheet.</summary>
        Public Sub Delete()
            ' This check counts every sheet, hidden ones included, and the deletion goes ahead
            ' without the confirmation prompt Excel shows while DisplayAlerts is on. Excel refuses
            ' only when no other visible sheet would remain.
            If Book.Book.NumberOfSheets = 1 Then Throw Workbook.Failed("A workbook must contain at least one visible worksheet.")
            Dim idx As Integer = Index0
            For Each nm As IName In Book.Book.GetAllNames().Where(Function(x) x.SheetIndex = idx).ToList()
                Book.Book.RemoveName(nm)
            Next
            Book.Book.RemoveSheetAt(idx)
        End Sub

        Public Sub Protect(Optional Password As Object = Nothing)
            Sheet.ProtectSheet(If(Password Is Nothing OrElse TypeOf Password Is System.Reflection.Missing, "", CStr(Password)))
        End Sub

        ''' <summary>Lifts protection; a wrong password is refused as in Excel.</summary>
        Public Sub Unprotect(Optional Password As Object = Nothing)
            If Not Sheet.Protect Then Return
            Dim pw As String = If(Password Is Nothing OrElse TypeOf Password Is System.Reflection.Missing, "", CStr(Password))
            Dim ok As Boolean
            If TypeOf Sheet Is HSSFSheet Then
                Dim stored As Integer = DirectCast(Sheet, HSSFSheet).Password And &HFFFF
                ok = stored = 0 OrElse stored = (CryptoFunctions.CreateXorVerifier1(pw) And &HFFFF)
            Else
                ok = DirectCast(Sheet, XSSFSheet).ValidateSheetPassword(pw)
            End If
            If Not ok Then Throw Workbook.Failed("The password you supplied is not correct.")
            Sheet.ProtectSheet(Nothing)
        End Sub

        ''' <summary>Makes this the active, only selected sheet.</summary>
        Public Sub [Select](Optional Replace As Object = Nothing)
            ' Replace is ignored and the sheet is always just made active. In Excel, a Replace of
            ' False extends the current sheet selection instead of replacing it.
            Book.Book.SetActiveSheet(Index0)
        End Sub

        ''' <summary>
        ''' A range by A1 address ("B6", "$A$1", "C5:F5") or by a defined name of this sheet or of the
        ''' workbook; a name must point at this sheet.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object) As Range
            Get
                Dim text As String = CStr(Cell1)
                Dim m As Match = Address.Match(text)
                If Not m.Success Then
                    Dim nm As IName = Book.Book.GetAllNames().Where(Function(x) String.Equals(x.NameName, text, StringComparison.OrdinalIgnoreCase) AndAlso (x.SheetIndex = Index0 OrElse x.SheetIndex = -1)).OrderBy(Function(x) If(x.SheetIndex = -1, 1, 0)).FirstOrDefault()
                    Dim area As String = If(nm Is Nothing, Nothing, RefOnSheet(nm.RefersToFormula, Name))
                    ' Only single cells and two-corner rectangles match Address. Whole columns or
                    ' rows such as "A:A" or "3:5", and comma-separated unions, which Excel
                    ' accepts, end up here and throw unless a defined name of that text exists.
                    If area Is Nothing Then Throw Workbook.Failed("Method 'Range' of object '_Worksheet' failed: " & text)
                    m = Address.Match(area)
                End If
                Dim r1 As Integer = CInt(m.Groups(2).Value) - 1
                Dim c1 As Integer = CellReference.ConvertColStringToIndex(m.Groups(1).Value)
                Dim r2 As Integer = r1, c2 As Integer = c1
                If m.Groups(3).Success Then
                    r2 = CInt(m.Groups(4).Value) - 1
                    c2 = CellReference.ConvertColStringToIndex(m.Groups(3).Value)
                End If
                Dim ver = Book.Book.SpreadsheetVersion
                If Math.Min(r1, r2) < 0 OrElse Math.Max(r1, r2) > ver.LastRowIndex OrElse Math.Max(c1, c2) > ver.LastColumnIndex Then
                    Throw Workbook.Failed("Method 'Range' of object '_Worksheet' failed: " & text)
                End If
                Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
            End Get
        End Property

        ''' <summary>All cells; Cells(r, c) takes one of them through Range's default Item.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Dim ver = Book.Book.SpreadsheetVersion
                Return New Range(Me, 0, 0, ver.LastRowIndex, ver.LastColumnIndex)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Sheet)
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        Friend Function GetCell(r As Integer, c As Integer, create As Boolean) As ICell
            Dim row As IRow = Sheet.GetRow(r)
            If row Is Nothing Then
                If Not create Then Return Nothing
                row = Sheet.CreateRow(r)
            End If
            Dim cell As ICell = row.GetCell(c)
            If cell Is Nothing AndAlso create Then cell = row.CreateCell(c)
            Return cell
        End Function

        Friend Function MergedAt(r As Integer, c As Integer) As CellRangeAddress
            For Each reg As CellRangeAddress In Sheet.MergedRegions
                If reg.IsInRange(r, c) Then Return reg
            Next
            Return Nothing
        End Function

        ' Sizes in points (96 pixels to 72 points), hidden columns and rows being 0.
        Friend Function ColWidth(c As Integer) As Double
            Return If(Sheet.IsColumnHidden(c), 0, Sheet.GetColumnWidthInPixels(c) * 0.75)
        End Function

        Friend Function RowHeight(r As Integer) As Double
            Dim row As IRow = Sheet.GetRow(r)
            If row Is Nothing Then Return Sheet.DefaultRowHeightInPoints
            Return If(row.ZeroHeight, 0, row.HeightInPoints)
        End Function

        Friend Function ColLeft(c As Integer) As Double
            Dim x As Double = 0
            For i As Integer = 0 To c - 1
                x += ColWidth(i)
            Next
            Return x
        End Function

        Friend Function RowTop(r As Integer) As Double
            Dim y As Double = 0
            For i As Integer = 0 To r - 1
                y += RowHeight(i)
            Next
            Return y
        End Function
    End Class

End Namespace
