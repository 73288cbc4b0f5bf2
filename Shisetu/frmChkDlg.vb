Option Strict Off
Option Explicit On
''' <summary>
''' Shows the error counts per table that ChkDataCheck left in gtypeDataChk; the details are in
''' Error.csv in the output folder.
''' </summary>
Friend Class frmChkDlg
    Inherits System.Windows.Forms.Form

    Private Sub frmChkDlg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Label1.Text = "エラーの内容は次のファイルを参照してください。" & vbCrLf & gsErrLogPath & "\Error.csv"
        DataGridView1.RowCount = 0
        For i = 0 To UBound(gtypeDataChk)
            With gtypeDataChk(i)
                ' Only the tables with an error are listed.
                If .NullFlg <> 0 Or .CodeFlg <> 0 Or .SizeFlg <> 0 Or .TypeFlg <> 0 Then
                    DataGridView1.Rows.Add(.HyoNo, .KoshuName, .NullFlg, .CodeFlg, .SizeFlg, .TypeFlg)
                End If
            End With
        Next
        Call setAutoColumnWidth(DataGridView1)
        Call TitleBer(Me, False)
    End Sub
End Class
