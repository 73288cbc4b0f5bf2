Option Strict Off
Option Explicit On
''' <summary>
''' 工事 list (【1001】). The selected row is the 工事 the other screens work on (gsKojiArray,
''' gsOrgArray); the checked rows are those printed or output together (giChkCnt, gsKoji_no,
''' gsKoji_year).
''' </summary>
Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The parameter DB lies beside the facility DB; the facility tables, their levels and the
        ' office names are read once for every screen.
        gprDBName = gsDBPath & gsPrName
        If pPrOpenDB() Then
            Call GetOyaTable()
            Call pGetTikenName()
            Call pPrCloseDB()
        End If

        cbShisetu.Enabled = gblnInputFlg
        Call pMainDraw(1)
        Call mSetCheck()
        Call TitleBer(Me, False)
    End Sub

    ''' <summary>
    ''' Copies the row into the selected 工事: columns 1-7 to gsKojiArray(0..6) and columns 8-21 to
    ''' gsOrgArray(1..14), gsOrgArray(0) being the 工事名.
    ''' </summary>
    Private Sub mSetKoji(ByVal row As Integer)
        Dim i As Integer
        For i = 0 To 6
            gsKojiArray(i) = ConvStr(DataGridView1.Item(i + 1, row).Value)
        Next
        gsOrgArray(0) = gsKojiArray(0)
        For i = 1 To 14
            gsOrgArray(i) = ConvStr(DataGridView1.Item(i + 7, row).Value)
        Next
        frmTop.pSetButtons()
    End Sub

    Private Sub mSetCheck()
        Dim row As Integer
        giChkCnt = 0
        ReDim gsKoji_no(0)
        ReDim gsKoji_year(0)
        For row = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1.Item(0, row).Value) Then
                ReDim Preserve gsKoji_no(giChkCnt)
                ReDim Preserve gsKoji_year(giChkCnt)
                gsKoji_no(giChkCnt) = ConvStr(DataGridView1.Item(2, row).Value)
                gsKoji_year(giChkCnt) = ConvStr(DataGridView1.Item(3, row).Value)
                giChkCnt = giChkCnt + 1
            End If
        Next
        frmTop.pSetButtons()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex >= 0 Then Call mSetKoji(e.RowIndex)
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' A tick is committed at once so the checked list follows every click.
        DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then Call mSetCheck()
    End Sub

    Private Sub cbNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbNew.Click
        ' An empty gsKojiArray makes frmKouji a new 工事.
        Array.Clear(gsKojiArray, 0, gsKojiArray.Length)
        Array.Clear(gsOrgArray, 0, gsOrgArray.Length)
        gsForm = "frmMain"
        frmKouji.ShowDialog()
        Call mSetCheck()
    End Sub

    Private Sub cbShuusei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbShuusei.Click
        If ConvStr(gsKojiArray(1)) = "" Then
            MsgBox("工事を選択して下さい。", MsgBoxStyle.Exclamation, "工事情報")
            Exit Sub
        End If
        gsForm = "frmMain"
        frmKouji.ShowDialog()
        Call mSetCheck()
    End Sub

    Private Sub cbShisetu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbShisetu.Click
        If ConvStr(gsKojiArray(1)) = "" Then
            MsgBox("工事を選択して下さい。", MsgBoxStyle.Exclamation, "施設データ入力")
            Exit Sub
        End If
        giOyaKoFlg = 0
        frmShisetuSelect.ShowDialog()
    End Sub

    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        Me.Close()
    End Sub
End Class
