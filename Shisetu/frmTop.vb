Option Strict Off
Option Explicit On
''' <summary>
''' Top window of the system. frmMain lists the 工事 and stays open beside it; the other screens
''' work on the 工事 selected (or checked) there. Closing this window ends the program.
''' </summary>
Friend Class frmTop
    Inherits System.Windows.Forms.Form

    Private Sub frmTop_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call TitleBer(Me, True)
        lblTitle.Text = gstrSystemTitle
        Call pSetButtons()
    End Sub

    ''' <summary>
    ''' The screens for one 工事 need a selected row in frmMain, those for several 工事 a checked
    ''' one; the ledger needs [Mode] 道路台帳機能.
    ''' </summary>
    Public Sub pSetButtons()
        Dim bKoji As Boolean = ConvStr(gsKojiArray(1)) <> ""

        lblKoji.Text = If(bKoji, "工事：" & gsKojiArray(0), "")
        cbDaichou.Enabled = bKoji And gblnDaichouFlg
        cbTyouyou1.Enabled = bKoji
        cbDataCheck.Enabled = bKoji
        cbIchiSet.Enabled = bKoji
        cbTyouyou2.Enabled = giChkCnt > 0
        cbDataOut.Enabled = giChkCnt > 0
    End Sub

    Private Sub cbKouji_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbKouji.Click
        frmMain.Show()
        frmMain.Activate()
    End Sub

    Private Sub cbDaichou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDaichou.Click
        frmShisetuSelect2.ShowDialog()
        frmShisetuSelect2.Dispose()
    End Sub

    Private Sub cbTyouyou1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTyouyou1.Click
        frmTyouyou1.ShowDialog()
        frmTyouyou1.Dispose()
    End Sub

    Private Sub cbTyouyou2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTyouyou2.Click
        frmTyouyou2.ShowDialog()
        frmTyouyou2.Dispose()
    End Sub

    ' The data check and the delivery output disable frmMain while they run, so they are shown
    ' modeless like frmMain.
    Private Sub cbDataCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataCheck.Click
        frmDataCheckDisp.Show()
    End Sub

    ' frmIchiSet works on the 工事 in gsKoji_no(0): the selected one while it is open, the first
    ' checked one again afterwards.
    Private Sub cbIchiSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbIchiSet.Click
        Dim sChecked As String = gsKoji_no(0)
        gsKoji_no(0) = gsKojiArray(1)
        frmIchiSet.ShowDialog()
        frmIchiSet.Dispose()
        gsKoji_no(0) = sChecked
    End Sub

    Private Sub cbDataOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataOut.Click
        frmDataOut.Show()
    End Sub

    Private Sub frmTop_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the top window ends the program, whatever screens are still open.
        Application.Exit()
    End Sub

    Private Sub cbEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbEnd.Click
        Me.Close()
    End Sub
End Class
