<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsg
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lblSisetu As System.Windows.Forms.Label
    Public WithEvents lblJoukyou As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSisetu = New System.Windows.Forms.Label
        Me.lblJoukyou = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblSisetu
        '
        Me.lblSisetu.Location = New System.Drawing.Point(16, 14)
        Me.lblSisetu.Name = "lblSisetu"
        Me.lblSisetu.Size = New System.Drawing.Size(360, 20)
        '
        'lblJoukyou
        '
        Me.lblJoukyou.Location = New System.Drawing.Point(16, 42)
        Me.lblJoukyou.Name = "lblJoukyou"
        Me.lblJoukyou.Size = New System.Drawing.Size(360, 20)
        Me.lblJoukyou.Text = "処理状況　：　0 %"
        '
        'frmMsg
        '
        Me.ClientSize = New System.Drawing.Size(392, 78)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSisetu)
        Me.Controls.Add(Me.lblJoukyou)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "既存データ読込"
        Me.ResumeLayout(False)

    End Sub
End Class
