' Stand-in for Excel's Sheets collection (Microsoft.Office.Interop.Excel), over the sheets of the
' NPOI workbook. PrintPreview has no printer or preview window here: it writes the workbook as it
' stands to a file in the temporary folder and says where on standard output.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly mBook As Workbook

        Friend Sub New(book As Workbook)
            mBook = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mBook.Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>A sheet by its 1-based position or by its name (any case).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim i As Integer
                If TypeOf Index Is String Then
                    i = mBook.SheetIndex(CStr(Index))
                Else
                    i = CInt(Index) - 1
                End If
                If i < 0 OrElse i >= Count Then Throw New COMException("Invalid index.", &H8002000B)
                Return mBook.Wrap(mBook.Book.GetSheetAt(i))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of Worksheet)
            For i As Integer = 0 To Count - 1
                list.Add(mBook.Wrap(mBook.Book.GetSheetAt(i)))
            Next
            Return list.GetEnumerator()
        End Function

        Public Sub PrintPreview(Optional EnableChanges As Object = Nothing)
            Dim ext As String = If(TypeOf mBook.Book Is XSSFWorkbook, ".xlsx", ".xls")
            Dim target As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(mBook.SourcePath) & "-preview" & ext)
            mBook.Write(target)
            Console.WriteLine("PrintPreview: " & target)
        End Sub
    End Class

End Namespace
