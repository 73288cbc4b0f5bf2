' Lists ledger entries in a grid whose column 0 holds a check value, and loads the checked
' entries. Load opens two databases, fills the grid through GetDaicho and closes them again.
' Command1 stays enabled only while at least one row is checked, and cbAllSelect and
' DataGridView1_CellClick keep it that way. Command1 copies the checked rows' keys and file names
' into arrays and calls ReadDaicho with three databases open. It then saves the input path to the
' ini file and closes the form with OK.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Friend Class frmDaichouIn
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' A single unchecked or empty row makes every row checked; only when all are already checked
	''' are they all cleared. For example, with three rows and one unchecked, all become True and
	''' Command1 is enabled.
	''' </summary>
	Private Sub cbAllSelect_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbAllSelect.Click
        Dim i As Integer = 0
        Dim blnSelect As Boolean = False
        If Me.DataGridView1.RowCount = 0 Then
            Me.Command1.Enabled = False
            Exit Sub
        End If
        For i = 0 To DataGridView1.RowCount - 1 Step 1
            If DataGridView1.Item(0, i).Value Is Nothing OrElse Not CBool(DataGridView1.Item(0, i).Value) Then
                blnSelect = True
                Exit For
            End If
        Next

        For i = 0 To DataGridView1.RowCount - 1 Step 1
            DataGridView1.Item(0, i).Value = blnSelect
        Next
        If blnSelect = False Then
            Me.Command1.Enabled = False
        Else
            Me.Command1.Enabled = True
        End If
	End Sub
	
	Private Sub cbBack_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbBack.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	Private Sub cbHelp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbHelp.Click
		System.Windows.Forms.SendKeys.Send("{F1}")
	End Sub
		
	''' <summary>
	''' Passes over the grid twice: once to count checked rows so the arrays can be sized exactly,
	''' then again to fill them.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        Dim intCount As Integer = 0
        Dim i As Integer
        Dim strDaichouFileName() As String
        Dim obIni As IniAccess = New IniAccess(gsSisetuIni, 255)

        gMichiKey = Nothing
        For i = 0 To Me.DataGridView1.RowCount - 1
            If Me.DataGridView1.Item(0, i).Value IsNot Nothing AndAlso CBool(Me.DataGridView1.Item(0, i).Value) Then
                intCount = intCount + 1
            End If
        Next i

        If intCount = 0 Then
            MsgBox("施設を選択してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
            pnlProgressbar1.Visible = False
            Exit Sub
        Else
            If intCount > 1 Then

                ' For flag values 3 and 5, more than one checked row is rejected.
                If gintInputDaichoFlg = 3 OrElse gintInputDaichoFlg = 5 Then    '台帳編集用・台帳読込：基本施設読み込み
                    MsgBox("１施設のみ選択してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                    pnlProgressbar1.Visible = False
                    Exit Sub
                End If

            End If
        End If




        Dim index As Integer
        ' intCount is at least 1 here, so each array has at least one slot. index packs the
        ' checked rows densely: if rows 1 and 4 are checked, they land at positions 0 and 1.
        ReDim gtypeDaichoKey(intCount - 1)
        ReDim strDaichouFileName(intCount - 1)
        index = 0
        For i = 0 To Me.DataGridView1.RowCount - 1
            If Me.DataGridView1.Item(0, i).Value IsNot Nothing AndAlso CBool(DataGridView1.Item(0, i).Value) Then
                gtypeDaichoKey(index).Rosen = ConvStr(DataGridView1.Item(3, i).Value)
                gtypeDaichoKey(index).GenkyuC = ConvStr(DataGridView1.Item(11, i).Value)
                gtypeDaichoKey(index).SeiriNo1 = ConvStr(DataGridView1.Item(9, i).Value)
                gtypeDaichoKey(index).FuzuNo = ConvStr(DataGridView1.Item(2, i).Value)
                gtypeDaichoKey(index).DataKbnC = ConvStr(DataGridView1.Item(10, i).Value)
                ' gstrDaichoFileName is indexed by grid row i, while the target uses the packed
                ' index, so its order must match the grid's row order.
                strDaichouFileName(index) = gstrDaichoFileName(i)
                index = index + 1
            End If
        Next i


        ' Databases open in a fixed order, and each failure closes the ones already open. The
        ' error label does nothing further, so the form stays open.
        If Not pPrOpenDB() Then GoTo Command1_Click_Err
        If Not pSisetuOpenDB() Then
            pPrCloseDB()
            GoTo Command1_Click_Err
        End If
        If Not pHistoryOpenDB() Then
            pPrCloseDB()
            pSisetuCloseDB()
            GoTo Command1_Click_Err
        End If

        ' Finally closes all three databases even if ReadDaicho throws.
        Try
            ReadDaicho(strDaichouFileName)
        Finally
            pPrCloseDB()
            pSisetuCloseDB()        '28.02.02
            pHistoryCloseDB()
        End Try

        obIni.SetProfile("Daichou", "Daichou_In_Path", gstrDaichoFilePath)
        pnlProgressbar1.Visible = False     '台帳出力プログレスバーを非表示
        ' Only the first selected row's keys are copied into gtypeSisetuKey.
        If gintInputDaichoFlg <> 2 Then     '台帳編集以外
            gsShubetu_name = tbShisetu.Text
            '直接データに渡すと、エラーが出たので、【システムに対して外部または内部のパラメータが正しくありません】措置
            'でコードを変換
            gtypeSisetuKey.FuzuNo = gtypeDaichoKey(0).FuzuNo
            gtypeSisetuKey.Seri1 = gtypeDaichoKey(0).SeiriNo1
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

        Exit Sub

' Reached only when a database fails to open; the form is left open without a DialogResult.
Command1_Click_Err:
        
    End Sub

    Private Sub frmDaichouIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "12005")
        End If
    End Sub

	Private Sub frmDaichouIn_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim strKoji As String
        Dim strShisetu As String

        Cursor.Current = Cursors.WaitCursor
        ' With Option Strict Off, 0 converts to False, so Command1 starts disabled until a row is
        ' checked.
        Me.Command1.Enabled = 0

        If Not pPrOpenDB() Then GoTo frmDaichouIn_Load_Err
        If Not pSisetuOpenDB() Then
            pPrCloseDB()
            GoTo frmDaichouIn_Load_Err
        End If

        '新しい台帳を読み込む
        gintErrWriteFlg = 1
        ' On failure, both databases are closed and the form closes itself before anything is
        ' shown.
        If GetDaicho(Me.DataGridView1) = False Then
            pPrCloseDB()
            pSisetuCloseDB()    ' 2013.01.15 Add
            Me.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        pPrCloseDB()
        pSisetuCloseDB()
        setAutoColumnWidth(Me.DataGridView1)

        '20080617
        Me.tbKoji.Text = gsKojiArray(0)
        Cursor.Current = Cursors.Default
        ' Text2 shows the number of rows loaded.
        Me.Text2.Text = ConvStr((Me.DataGridView1.RowCount))
        ' An empty grid disables cbAllSelect, so the select-all toggle cannot be used.
        If Me.DataGridView1.RowCount = 0 Then
            Me.cbAllSelect.Enabled = False
        End If


        'タイトルバーのバージョン数取得
        Call TitleBer(Me, False)

        Exit Sub

frmDaichouIn_Load_Err:
        Cursor.Current = Cursors.Default
	End Sub
	
	Private Sub frmDaichouIn_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
		' Integer division centres moveF1 and moveF3 horizontally, ignoring any odd pixel.
		moveF1.Left = (Me.Width - moveF1.Width) \ 2
		moveF3.Left = (Me.Width - moveF3.Width) \ 2

	End Sub

    ''' <summary>
    ''' A click on any cell of a data row toggles that row's check; RowIndex -1, the header, is
    ''' ignored. The rescan then enables Command1 if any row is still checked.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim i As Integer
        If e.RowIndex > -1 Then
            If Me.DataGridView1.Item(0, e.RowIndex).Value Is Nothing OrElse Not CBool(Me.DataGridView1.Item(0, e.RowIndex).Value) Then
                Me.DataGridView1.Item(0, e.RowIndex).Value = True
            Else
                Me.DataGridView1.Item(0, e.RowIndex).Value = False
            End If
            Me.Command1.Enabled = False
            For i = 0 To DataGridView1.RowCount - 1 Step 1
                If DataGridView1.Item(0, i).Value IsNot Nothing AndAlso CBool(DataGridView1.Item(0, i).Value) Then
                    Me.Command1.Enabled = True
                    Exit For
                End If
            Next
        End If
    End Sub
End Class
