' Stand-in for the spreadsheet-like grid control (an ActiveX spread sheet) that the facility entry
' forms frmShisetuSet and frmShisetuSet2 drive late-bound, and for its events. It is a DataGridView:
' the callers address a cell by Col and Row counted from 1, read and write it through Text, Value and
' GetText, turn it into a combo box (CellType 8) whose list they fill and trim through the
' TypeComboBox* members and Action 27, and export the grid to an .xls file (written by NPOI) for the
' print preview. Its events carry the 1-based column and row.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Spread

    Public Class SpreadGrid
        Inherits DataGridView

        ''' <summary>The cell type number of a combo box.</summary>
        Private Const CellTypeComboBox As Integer = 8
        ''' <summary>The Action that removes the list entry at TypeComboBoxIndex from the current cell's combo box.</summary>
        Private Const ActionComboRemove As Integer = 27

        Private mCol As Integer = 1
        Private mRow As Integer = 1
        Private mComboIndex As Integer
        Private mEditValue As Object

        ''' <summary>A click on a cell.</summary>
        Public Shadows Event Click(ByVal Col As Integer, ByVal Row As Integer)
        ''' <summary>A cell's value was changed by the user or by the program.</summary>
        Public Event Change(ByVal Col As Integer, ByVal Row As Integer)
        ''' <summary>A cell starts (Mode 1) or ends (Mode 0) being edited; ChangeMade tells whether the edit changed it.</summary>
        Public Shadows Event EditMode(ByVal Col As Integer, ByVal Row As Integer, ByVal Mode As Short, ByVal ChangeMade As Boolean)
        ''' <summary>A button cell was pressed.</summary>
        Public Event ButtonClicked(ByVal Col As Integer, ByVal Row As Integer, ByVal ButtonDown As Short)

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            MultiSelect = False
        End Sub

        Public Property MaxRows As Integer
            Get
                Return RowCount
            End Get
            Set(ByVal value As Integer)
                RowCount = value
            End Set
        End Property

        ''' <summary>The column that Text, Value, CellType, Lock and the TypeComboBox members address.</summary>
        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(ByVal value As Integer)
                mCol = value
            End Set
        End Property

        ''' <summary>The row that Text, Value, CellType, Lock and the TypeComboBox members address.</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                mRow = value
            End Set
        End Property

        ''' <summary>The row of the cell the user is on, 0 when there is none.</summary>
        Public ReadOnly Property ActiveRow As Integer
            Get
                If CurrentCell Is Nothing Then Return 0
                Return CurrentCell.RowIndex + 1
            End Get
        End Property

        ''' <summary>The text of the cell at Col, Row ("" outside the grid).</summary>
        Public Overrides Property Text As String
            Get
                Dim c As DataGridViewCell = Cell(mCol, mRow)
                If c Is Nothing OrElse c.Value Is Nothing OrElse IsDBNull(c.Value) Then Return ""
                Return CStr(c.Value)
            End Get
            Set(ByVal value As String)
                Dim c As DataGridViewCell = Cell(mCol, mRow)
                If c Is Nothing Then Return
                If c.RowIndex = CurrentCellAddress.Y AndAlso c.ColumnIndex = CurrentCellAddress.X AndAlso IsCurrentCellInEditMode Then
                    ' The open editor would write its own text back over the new value.
                    CancelEdit()
                    EndEdit()
                End If
                c.Value = value
            End Set
        End Property

        ''' <summary>The value of the cell at Col, Row: its text.</summary>
        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = If(value Is Nothing, "", CStr(value))
            End Set
        End Property

        ''' <summary>The text of the cell at Col, Row into Var; False outside the grid.</summary>
        Public Function GetText(ByVal Col As Integer, ByVal Row As Integer, ByRef Var As Object) As Boolean
            Dim c As DataGridViewCell = Cell(Col, Row)
            If c Is Nothing Then
                Var = ""
                Return False
            End If
            Var = If(c.Value Is Nothing OrElse IsDBNull(c.Value), "", CStr(c.Value))
            Return True
        End Function

        ''' <summary>8 makes the cell at Col, Row a combo box (with an empty list); any other number a text cell.</summary>
        Public Property CellType As Integer
            Get
                Return If(TypeOf Cell(mCol, mRow) Is DataGridViewComboBoxCell, CellTypeComboBox, 0)
            End Get
            Set(ByVal value As Integer)
                Dim old As DataGridViewCell = Cell(mCol, mRow)
                If old Is Nothing OrElse (TypeOf old Is DataGridViewComboBoxCell) = (value = CellTypeComboBox) Then Return
                Dim c As DataGridViewCell
                If value = CellTypeComboBox Then
                    c = New DataGridViewComboBoxCell With {.Tag = False}
                Else
                    c = New DataGridViewTextBoxCell
                End If
                Rows(mRow - 1).Cells(mCol - 1) = c
                ' Mono's cell collection inserts the new cell before the old one instead of replacing it.
                If Rows(mRow - 1).Cells.Count > ColumnCount Then Rows(mRow - 1).Cells.RemoveAt(mCol)
                c.Value = old.Value
            End Set
        End Property

        ''' <summary>Whether the user may not change the cell at Col, Row.</summary>
        Public Property Lock As Boolean
            Get
                Dim c As DataGridViewCell = Cell(mCol, mRow)
                Return c IsNot Nothing AndAlso c.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Dim c As DataGridViewCell = Cell(mCol, mRow)
                If c IsNot Nothing Then c.ReadOnly = value
            End Set
        End Property

        ''' <summary>Whether the user may type into the combo box at Col, Row instead of picking from its list.</summary>
        Public Property TypeComboBoxEditable As Boolean
            Get
                Dim c As DataGridViewComboBoxCell = Combo()
                Return c IsNot Nothing AndAlso CBool(c.Tag)
            End Get
            Set(ByVal value As Boolean)
                Dim c As DataGridViewComboBoxCell = Combo()
                If c IsNot Nothing Then c.Tag = value
            End Set
        End Property

        ''' <summary>The list position that TypeComboBoxString and Action 27 work on (-1: after the last entry).</summary>
        Public Property TypeComboBoxIndex As Integer
            Get
                Return mComboIndex
            End Get
            Set(ByVal value As Integer)
                mComboIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the list entry at TypeComboBoxIndex of the combo box at Col, Row; writing inserts an
        ''' entry there (at the end when the index is -1 or past the last entry).
        ''' </summary>
        Public Property TypeComboBoxString As String
            Get
                Dim c As DataGridViewComboBoxCell = Combo()
                If c Is Nothing OrElse mComboIndex < 0 OrElse mComboIndex >= c.Items.Count Then Return ""
                Return CStr(c.Items(mComboIndex))
            End Get
            Set(ByVal value As String)
                Dim c As DataGridViewComboBoxCell = Combo()
                If c Is Nothing Then Return
                If mComboIndex < 0 OrElse mComboIndex > c.Items.Count Then
                    c.Items.Add(value)
                Else
                    c.Items.Insert(mComboIndex, value)
                End If
            End Set
        End Property

        ''' <summary>Runs an action on the cell at Col, Row; 27 removes the combo box's list entry at TypeComboBoxIndex.</summary>
        Public WriteOnly Property Action As Integer
            Set(ByVal value As Integer)
                If value <> ActionComboRemove Then Throw New ArgumentException("Action " & value & " is not supported.")
                Dim c As DataGridViewComboBoxCell = Combo()
                If c IsNot Nothing AndAlso mComboIndex >= 0 AndAlso mComboIndex < c.Items.Count Then c.Items.RemoveAt(mComboIndex)
            End Set
        End Property

        ''' <summary>
        ''' Writes the column headers and the text of every row, visible columns only, to a new .xls
        ''' workbook at FileName (a path written for Windows is taken as well). False when it cannot be written.
        ''' </summary>
        Public Function ExportToExcel(ByVal FileName As String, ByVal SheetName As String) As Boolean
            Try
                EndEdit()
                Dim book As New HSSFWorkbook()
                Dim sheet As ISheet = book.CreateSheet(If(SheetName = "", "Sheet1", SheetName))
                Dim cols As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                Dim header As IRow = sheet.CreateRow(0)
                For i As Integer = 0 To cols.Count - 1
                    header.CreateCell(i).SetCellValue(cols(i).HeaderText)
                    ' Excel column widths are in 1/256 of a character, about 7 pixels.
                    sheet.SetColumnWidth(i, Math.Min(255, cols(i).Width \ 7 + 2) * 256)
                Next
                For r As Integer = 0 To RowCount - 1
                    Dim line As IRow = sheet.CreateRow(r + 1)
                    For i As Integer = 0 To cols.Count - 1
                        Dim v As Object = Rows(r).Cells(cols(i).Index).Value
                        line.CreateCell(i).SetCellValue(If(v Is Nothing OrElse IsDBNull(v), "", CStr(v)))
                    Next
                Next
                Using fs As New FileStream(FileName.Replace("\"c, Path.DirectorySeparatorChar), FileMode.Create, FileAccess.Write)
                    book.Write(fs)
                End Using
                Return True
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function

        Private Function Cell(ByVal c As Integer, ByVal r As Integer) As DataGridViewCell
            If c < 1 OrElse r < 1 OrElse c > ColumnCount OrElse r > RowCount Then Return Nothing
            Return Rows(r - 1).Cells(c - 1)
        End Function

        Private Function Combo() As DataGridViewComboBoxCell
            Return TryCast(Cell(mCol, mRow), DataGridViewComboBoxCell)
        End Function

        ''' <summary>A click puts the keyboard on the grid (under Mono it stays on the last button when the grid sits in a picture box).</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not Focused AndAlso Not ContainsFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent Click(e.ColumnIndex + 1, e.RowIndex + 1)
            ' A click on a combo box opens its list, as typing opens a text cell.
            Dim box As DataGridViewComboBoxCell = TryCast(Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
            If box IsNot Nothing AndAlso Not box.ReadOnly AndAlso CurrentCell Is box AndAlso BeginEdit(False) Then
                DirectCast(EditingControl, ComboBox).DroppedDown = True
            End If
            If TypeOf Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewButtonCell Then
                RaiseEvent ButtonClicked(e.ColumnIndex + 1, e.RowIndex + 1, 1)
            End If
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent Change(e.ColumnIndex + 1, e.RowIndex + 1)
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            mEditValue = Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            RaiseEvent EditMode(e.ColumnIndex + 1, e.RowIndex + 1, 1, False)
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            Dim v As Object = Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            RaiseEvent EditMode(e.ColumnIndex + 1, e.RowIndex + 1, 0, Not Object.Equals(v, mEditValue))
        End Sub

        ''' <summary>A pick from a combo box list counts at once, not only when the cell is left.</summary>
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty AndAlso TypeOf CurrentCell Is DataGridViewComboBoxCell Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Dim box As ComboBox = TryCast(e.Control, ComboBox)
            If box IsNot Nothing Then box.DropDownStyle = If(CBool(CurrentCell.Tag), ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        End Sub

        ''' <summary>A value that is not in its combo box's list is kept, as a spreadsheet keeps any text.</summary>
        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub
    End Class

End Namespace
