' A form lists facilities in a grid whose first column is a check box, and offers two report
' options; from these it builds an Excel print preview out of a template workbook beside the
' executable. Load fills the grid and leaves Command1 disabled. Every change to a tick or an
' option goes through checkCommand1, which decides whether Command1 is enabled. Command1_Click
' opens three databases, opens the template in a hidden Excel instance, adds sheets through the
' Makesheet_ routines, and shows the preview. It swaps the global selection values giChkCnt,
' gsKoji_no and gsKoji_year for the run and restores them in Finally.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmTyouyou1

	''' <summary>
	''' Works as a toggle: if any row is unticked or has no value yet, every row is ticked, and if
	''' all rows are already ticked, all are cleared. With three rows and one unticked, all three
	''' become ticked. On an empty grid neither loop runs.
	''' </summary>
	Private Sub cbAllSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbAllSelect.Click

        Dim row As Integer = 0
        Dim bAllCheckFlg As Boolean = False

        For row = 0 To Me.DataGridView1.RowCount - 1
            If Me.DataGridView1.Item(0, row).Value Is Nothing OrElse Not CBool(Me.DataGridView1.Item(0, row).Value) Then
                bAllCheckFlg = True
                Exit For
            End If
        Next
        For row = 0 To Me.DataGridView1.RowCount - 1
            Me.DataGridView1.Item(0, row).Value = bAllCheckFlg
        Next
        checkCommand1()
	End Sub

	Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
		Me.Close()
	End Sub

	Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
		SendKeys.Send("{F1}")
	End Sub

	''' <summary>
	''' Serves both option boxes, so ticking either report type re-evaluates Command1.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged, Check2.CheckStateChanged
        Call checkCommand1()
	End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Dim intCount As Integer
        Dim list_Sisetu As New List(Of String)
        Dim list_Taisyou As New List(Of String)
        Dim list_Tource As New List(Of String)
        Dim row As Integer

        Dim xlApp As Excel.Application = Nothing
        Dim xlBooks As Excel.Workbooks = Nothing
        Dim xlBook As Excel.Workbook = Nothing
        Dim xlBook_read As Excel.Workbook = Nothing
        Dim xlSheets As Excel.Sheets = Nothing
        Dim xlSheet As Excel.Worksheet = Nothing

        Dim strFileName As String
        ' These copies of the globals are written back in Finally, so the rest of the program sees
        ' its selection unchanged after any exit path.
        Dim iChkCnt As Integer = giChkCnt
        Dim sKojiNo() As String = gsKoji_no
        Dim sKojiYear() As String = gsKoji_year

        intCount = 0
        If MsgBox("印刷プレビューを表示します。よろしいですか？", CType(MsgBoxStyle.Information + MsgBoxStyle.OkCancel, MsgBoxStyle), gstrSystemTitle) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The reports are made for the 工事 selected in the list, whose facilities fill the grid,
            ' not for the checked ones; Finally gives the checked ones back.
            giChkCnt = 1
            gsKoji_no = {gsKojiArray(1)}
            gsKoji_year = {gsKojiArray(2)}

            ' The three lists are filled in step from columns 1, 2 and 8 of each ticked row, so
            ' the same index refers to the same facility in all three.
            For row = 0 To Me.DataGridView1.RowCount - 1
                If Me.DataGridView1.Item(0, row).Value IsNot Nothing AndAlso Me.DataGridView1.Item(0, row).Value Then
                    intCount = intCount + 1
                    list_Sisetu.Add(ConvStr(Me.DataGridView1.Item(1, row).Value))
                    list_Taisyou.Add(ConvStr(Me.DataGridView1.Item(2, row).Value))
                    list_Tource.Add(ConvStr(Me.DataGridView1.Item(8, row).Value))
                End If
            Next

            ' Each database must open before the next is tried; a failure leaves the method, and
            ' Finally still runs.
            If Not pSisetuOpenDB() Then
                Exit Sub
            End If
            If Not pPrOpenDB() Then
                Exit Sub
            End If
            If Not pHistoryOpenDB() Then
                Exit Sub
            End If

            strFileName = My.Application.Info.DirectoryPath & "\f1.xls"

            ' Dir returns an empty string when the template is absent. In that case the three
            ' databases are closed before the error message is shown.
            If Dir(strFileName) = "" Then
                pPrCloseDB()
                pSisetuCloseDB()
                pHistoryCloseDB()
                Cursor.Current = Cursors.Default
                MsgBox("Excelファイルを正常に開くことができませんでした。", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), gstrSystemTitle)
                Exit Sub
            End If

            xlApp = New Excel.Application
            xlApp.Visible = False   'エクセルを表示しない
            xlApp.DisplayAlerts = False   'アラートメッセージを表示しない
            xlBooks = xlApp.Workbooks
            xlBook_read = xlBooks.Open(strFileName)
            ' The same iRet variable is handed to every Makesheet_ routine in turn.
            Dim iRet As Integer = 1

            If Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                '総括表
                If Not Makesheet_Soukatu(xlBook_read, iRet) Then
                    Exit Sub
                End If
            End If

            '最初のシートを選択
            xlSheets = xlBook_read.Worksheets
            ' Excel sheet collections are 1-based, so this removes the current front sheet. It
            ' happens after each of the three stages even when that stage's option was off, so
            ' three front sheets are removed in all.
            xlSheet = xlSheets(1)
            xlSheet.Delete()
            ReleaseCOMObject(xlSheet)
            ReleaseCOMObject(xlSheets)

            If Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                '一覧表
                If Not Makesheet_Itiran(xlBook_read, iRet) Then
                    Exit Sub
                End If
            End If

            '最初のシートを選択
            xlSheets = xlBook_read.Worksheets
            xlSheet = xlSheets(1)
            xlSheet.Delete()
            ReleaseCOMObject(xlSheet)
            ReleaseCOMObject(xlSheets)

            ' With five grid rows and all five ticked, the all-facility sheet is built. With three
            ' of five ticked, only those three are passed through the lists. With none ticked, no
            ' facility sheet is made.
            If intCount > 0 AndAlso intCount = Me.DataGridView1.RowCount Then
                '全施設表
                If Not Makesheet_Kihon1(xlBook_read, iRet) Then
                    Exit Sub
                End If
            ElseIf intCount > 0 Then
                '施設表
                If Not Makesheet_Kihon2(xlBook_read, iRet, list_Sisetu, list_Taisyou, list_Tource) Then
                    Exit Sub
                End If
            End If

            '最初のシートを選択
            xlSheets = xlBook_read.Worksheets
            xlSheet = xlSheets(1)
            xlSheet.Delete()
            ReleaseCOMObject(xlSheet)
            ReleaseCOMObject(xlSheets)

            pPrCloseDB()
            pSisetuCloseDB()
            pHistoryCloseDB()

            Cursor.Current = Cursors.Default
            ' Excel is made visible only now, after the sheets are built and the databases are
            ' closed, so the preview window can be seen. After the preview the workbook is closed
            ' without saving, Excel quits, and the form closes.
            xlApp.Visible = True

            xlSheets = xlBook_read.Worksheets
            xlSheets.PrintPreview()
            ReleaseCOMObject(xlSheet)
            xlBook_read.Close(False)
            ReleaseCOMObject(xlSheets)
            ReleaseCOMObject(xlBooks)
            ReleaseCOMObject(xlBook_read)
            xlApp.Quit()
            ReleaseCOMObject(xlApp)
            Me.Close()
            Exit Sub

        Catch ex As Exception
            ' Any failure from Excel or the databases ends here. Finally then still closes the
            ' workbook, quits Excel and restores the globals.
            MsgBox("帳票印刷エラーが発生しました。(" & ex.Message & ")", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default

            If xlBook_read IsNot Nothing Then
                xlBook_read.Close(False)
            End If
            ReleaseCOMObject(xlSheet)
            ReleaseCOMObject(xlSheets)
            ReleaseCOMObject(xlBooks)
            ReleaseCOMObject(xlBook_read)

            If xlApp IsNot Nothing Then
                xlApp.Quit()
            End If
            ReleaseCOMObject(xlApp)
            xlApp = Nothing
            giChkCnt = iChkCnt
            gsKoji_no = sKojiNo
            gsKoji_year = sKojiYear
        End Try

    End Sub

    Private Sub frmTyouyou1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens a fixed topic of the help file in the application directory.
        If (e.KeyCode = Keys.F1) Then

            ' F1キー フォームでキーが押されたとき
            Help.ShowHelp(New Control(), My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "13001")
        End If

    End Sub

	Private Sub frmTyouyou1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ' Command1 stays off until a tick or option change runs checkCommand1.
            Command1.Enabled = False
            Call pGetOyaSisetu(DataGridView1)
            Call setAutoColumnWidth(DataGridView1)
            ' The row count is shown, and select-all is disabled when the grid is empty, since it
            ' would have nothing to toggle.
            Text2.Text = ConvStr(DataGridView1.RowCount)
            If DataGridView1.RowCount = 0 Then
                cbAllSelect.Enabled = False
            End If

            TitleBer(Me, False)

        Catch ex As Exception
            MsgBox("データ印刷：ロード時でエラーが発生しました。 (" & ex.Message & ")", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
            Exit Sub
        End Try


	End Sub

    Private Sub frmTyouyou1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps both controls horizontally centred on the form's current width, using integer
        ' division.
        Me.moveF1.Left = (Me.Width - Me.moveF1.Width) \ 2
        Me.moveF3.Left = (Me.Width - Me.moveF3.Width) \ 2
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A click on any cell of a data row toggles that row's check box. A value of Nothing
        ' counts as unticked, so the first click ticks it. Header clicks report row -1 and are
        ' ignored.
        If e.RowIndex > -1 Then 'ヘッダ以外がクリックされた
            If Me.DataGridView1.Item(0, e.RowIndex).Value Is Nothing OrElse Not CBool(Me.DataGridView1.Item(0, e.RowIndex).Value) Then
                Me.DataGridView1.Item(0, e.RowIndex).Value = True
            Else
                Me.DataGridView1.Item(0, e.RowIndex).Value = False
            End If
            checkCommand1()
        End If
    End Sub

    ''' <summary>
    ''' Command1 is enabled when at least one row is ticked or either report option is on. For
    ''' example, an empty grid with Check1 ticked still enables it.
    ''' </summary>
    Private Sub checkCommand1()

        Dim row As Integer

        Me.Command1.Enabled = False
        For row = 0 To Me.DataGridView1.RowCount - 1
            If Me.DataGridView1.Item(0, row).Value IsNot Nothing AndAlso Me.DataGridView1.Item(0, row).Value Then
                Me.Command1.Enabled = True
                Exit For
            End If
        Next
        '総括表or一覧表
        If Me.Check1.Checked OrElse Me.Check2.Checked Then
            Me.Command1.Enabled = True
        End If
    End Sub

End Class
