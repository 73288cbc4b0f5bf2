' Stand-in for Excel's Application and Workbooks objects (Microsoft.Office.Interop.Excel): there is no
' Excel here, so the workbooks are read and written as files through NPOI (see Workbook.vb).

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly mWorkbooks As Workbooks

        Public Sub New()
            mWorkbooks = New Workbooks(Me)
        End Sub

        ' Window and prompt switches: nothing is shown or asked, so they are only kept.
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal

        ''' <summary>A numeric version string, as the callers convert it to a number.</summary>
        Public ReadOnly Property Version As String
            Get
                Return "16.0"
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mWorkbooks
            End Get
        End Property

        ''' <summary>The windows of the open workbooks, one each, named by the workbook's file name.</summary>
        Public ReadOnly Property Windows As Windows
            Get
                Return New Windows(mWorkbooks)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Closes every workbook still open, without saving.</summary>
        Public Sub Quit()
            For Each wb As Workbook In mWorkbooks.OpenBooks.ToArray()
                wb.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly mApp As Application
        Friend ReadOnly OpenBooks As New List(Of Workbook)

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        ''' <summary>Reads the .xls or .xlsx file into memory; the file itself is not held open.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim wb As New Workbook(mApp, Filename)
            OpenBooks.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Windows
        Private ReadOnly mWorkbooks As Workbooks

        Friend Sub New(workbooks As Workbooks)
            mWorkbooks = workbooks
        End Sub

        ''' <summary>The window of the open workbook whose file has this name (any case).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Window
            Get
                For Each wb As Workbook In mWorkbooks.OpenBooks
                    If String.Equals(System.IO.Path.GetFileName(wb.SourcePath), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return wb.Window
                Next
                Throw New System.Runtime.InteropServices.COMException("Invalid index.", &H8002000B)
            End Get
        End Property
    End Class

    ''' <summary>A workbook's window; nothing is shown here, so Visible is only kept.</summary>
    Public Class Window
        Public Property Visible As Boolean = True
    End Class

End Namespace
