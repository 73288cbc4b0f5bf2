' Lets the user tick rows in a grid of facilities and passes the ticked ones on to the ledger
' output form. Load fills the grid through pGetOyaSisetu, and column 0 holds each row's check
' state. The row-click and select-all handlers keep Command1 enabled only while at least one row
' is checked. Command1 copies columns 1, 2 and 8 of the checked rows into shared global arrays and
' sets gintInputDaichoFlg to 1. It then opens frmDaichouOut modally, which reads that shared
' state, and closes this form afterwards.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmShisetuSelect2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ticks every row if any row is unticked, and clears all rows only when every row is already
    ''' ticked. For example, with 3 rows of which 2 are ticked, all 3 become ticked and Command1 is
    ''' enabled; pressing again clears them and disables it.
    ''' </summary>
    Private Sub cbAllSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbAllSelect.Click

        Dim row As Integer = 0
        Dim bselect As Boolean = False
        '全選択するか判定（全てのレコードの選択が入っている場合は全解除する）
        For row = 0 To DataGridView1.RowCount - 1
            ' A cell that has never been set holds Nothing, so it is treated as unchecked before
            ' CBool is applied.
            If DataGridView1(0, row).Value Is Nothing OrElse Not CBool(DataGridView1(0, row).Value) Then
                bselect = True
                Exit For
            End If
        Next
        '全選択設定
        For row = 0 To DataGridView1.RowCount - 1
            DataGridView1(0, row).Value = bselect
        Next
        '選択ボタン設定
        If bselect Then
            Command1.Enabled = True
        Else
            Command1.Enabled = False
        End If
    End Sub


    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        '台帳選択画面に戻る
        Me.Close()

    End Sub

    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        Windows.Forms.SendKeys.Send("{F1}")
    End Sub


    ''' <summary>
    ''' The three lists grow together, so the same index in each refers to the same grid row. If no
    ''' row is ticked, the global arrays stay Nothing.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim lsList As New List(Of String)    '施設コードをリストに格納
        Dim lsHuzuList As New List(Of String)    '付属物対応番号をリストに格納
        Dim lsListNo As New List(Of String)    '施設コードをリストに格納
        Dim row As Integer = 0

        '初期化
        gstrSisetu = Nothing
        gstrHuzuNo = Nothing
        gstrSeiriNo1 = Nothing
        For row = 0 To DataGridView1.RowCount - 1
            If DataGridView1(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1(0, row).Value) Then
                lsList.Add(ConvStr(DataGridView1(1, row).Value))
                lsHuzuList.Add(ConvStr(DataGridView1(2, row).Value))
                lsListNo.Add(ConvStr(DataGridView1(8, row).Value))
            End If
        Next
        If lsList.Count > 0 Then
            ReDim gstrSisetu(lsList.Count)
            ReDim gstrHuzuNo(lsList.Count)
            ReDim gstrSeiriNo1(lsList.Count)
            gstrSisetu = lsList.ToArray
            gstrHuzuNo = lsHuzuList.ToArray
            gstrSeiriNo1 = lsListNo.ToArray
        End If


        '台帳出力フォームの表示
        '出力台帳選択情報を設定
        gintInputDaichoFlg = 1

        ' The modal call blocks until the output form closes, so the Dispose and Close only run
        ' after the user has finished there.
        My.Forms.frmDaichouOut.ShowDialog()
        My.Forms.frmDaichouOut.Dispose()

        Me.Close()

    End Sub

    Private Sub frmShisetuSelect2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Opens the help file stored beside the executable at a fixed topic ID.
            Help.ShowHelp(New Windows.Forms.Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "13101")
        End If
    End Sub


    Private Sub frmShisetuSelect2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        '選択ボタン使用不可
        Command1.Enabled = False
        '保存項目を設定
        pGetOyaSisetu(DataGridView1)
        ' Only the first element of gsKojiArray is shown.
        tbKoji.Text = gsKojiArray(0)

        '件数を設定
        Text2.Text = ConvStr(DataGridView1.RowCount)

        '件数が0件の場合、全施設選択ボタンも使えない
        If DataGridView1.RowCount = 0 Then
            ' With an empty grid, select-all would have nothing to tick, so the button is
            ' disabled.
            cbAllSelect.Enabled = False
        End If

        Call setAutoColumnWidth(DataGridView1)

        TitleBer(Me, False)

        Me.ActiveControl = Label1
    End Sub

    Private Sub frmShisetuSelect2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        '画面のリサイズに対応する
        moveF1.Left = (Me.Width - moveF1.Width) \ 2
        moveF3.Left = (Me.Width - moveF3.Width) \ 2

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        'グリッドのクリックイベント
        Dim row As Integer = 0

        ' Clicks on the column header report RowIndex -1 and are ignored.
        If e.RowIndex > -1 Then

            '選択行のチェック状態を反転
            If DataGridView1(0, e.RowIndex).Value Is Nothing OrElse Not CBool(DataGridView1(0, e.RowIndex).Value) Then
                DataGridView1(0, e.RowIndex).Value = True
            Else
                DataGridView1(0, e.RowIndex).Value = False
            End If

            ' After the toggle, all rows are rescanned, so unticking the last checked row disables
            ' Command1 again.
            Command1.Enabled = False
            For row = 0 To DataGridView1.RowCount - 1
                If DataGridView1(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1(0, row).Value) Then
                    'チェックされたデータがある場合、選択ボタンをEnabled にする
                    Command1.Enabled = True
                    Exit For
                End If
            Next
        End If

    End Sub
End Class
