Option Strict Off
Option Explicit On
''' <summary>
''' Picks a 市区町村 from the code list AM999907 for row giRow of the open entry grid.
''' </summary>
Friend Class frmSiKuChoSon
    Inherits System.Windows.Forms.Form

    Private Sub frmSiKuChoSon_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim rs As DAO.Recordset

        DataGridView1.RowCount = 0
        If Not pPrOpenDB() Then Exit Sub
        rs = gprDB.OpenRecordset("SELECT [コード],[コード内容] FROM CODE WHERE [コード変換表ＮＯ] = 'AM999907' ORDER BY [コード表示順]", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Do While Not rs.EOF
            DataGridView1.Rows.Add(ConvStr(rs.Fields(0).Value), ConvStr(rs.Fields(1).Value))
            rs.MoveNext()
        Loop
        rs.Close()
        Call pPrCloseDB()
        DataGridView1.CurrentCell = Nothing
        Call TitleBer(Me, False)
    End Sub

    Private Sub cbOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbOK.Click
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("市区町村を選択して下さい。", MsgBoxStyle.Exclamation, "市区町村選択")
            Exit Sub
        End If
        ' The code and name go to the input column of row giRow of the entry form that opened this one.
        With CObj(Owner).spShubetuSakusei
            .Row = giRow
            .Col = 3
            .Text = ConvStr(DataGridView1.CurrentRow.Cells(0).Value) & Space(3) & ConvStr(DataGridView1.CurrentRow.Cells(1).Value)
        End With
        giSikutyosonFlg = 1
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Call cbOK_Click(cbOK, New System.EventArgs())
    End Sub

    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        Me.Close()
    End Sub
End Class
