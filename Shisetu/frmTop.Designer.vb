<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTop
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblKoji As System.Windows.Forms.Label
    Public WithEvents cbKouji As System.Windows.Forms.Button
    Public WithEvents cbDaichou As System.Windows.Forms.Button
    Public WithEvents cbTyouyou1 As System.Windows.Forms.Button
    Public WithEvents cbTyouyou2 As System.Windows.Forms.Button
    Public WithEvents cbDataCheck As System.Windows.Forms.Button
    Public WithEvents cbIchiSet As System.Windows.Forms.Button
    Public WithEvents cbDataOut As System.Windows.Forms.Button
    Public WithEvents cbEnd As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblKoji = New System.Windows.Forms.Label
        Me.cbKouji = New System.Windows.Forms.Button
        Me.cbDaichou = New System.Windows.Forms.Button
        Me.cbTyouyou1 = New System.Windows.Forms.Button
        Me.cbTyouyou2 = New System.Windows.Forms.Button
        Me.cbDataCheck = New System.Windows.Forms.Button
        Me.cbIchiSet = New System.Windows.Forms.Button
        Me.cbDataOut = New System.Windows.Forms.Button
        Me.cbEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(20, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(440, 28)
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoji
        '
        Me.lblKoji.Location = New System.Drawing.Point(20, 52)
        Me.lblKoji.Name = "lblKoji"
        Me.lblKoji.Size = New System.Drawing.Size(440, 20)
        Me.lblKoji.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbKouji
        '
        Me.cbKouji.Location = New System.Drawing.Point(90, 84)
        Me.cbKouji.Name = "cbKouji"
        Me.cbKouji.Size = New System.Drawing.Size(300, 33)
        Me.cbKouji.TabIndex = 0
        Me.cbKouji.Text = "【1001】工事情報・施設データ入力"
        '
        'cbDaichou
        '
        Me.cbDaichou.Location = New System.Drawing.Point(90, 124)
        Me.cbDaichou.Name = "cbDaichou"
        Me.cbDaichou.Size = New System.Drawing.Size(300, 33)
        Me.cbDaichou.TabIndex = 1
        Me.cbDaichou.Text = "【3101】道路台帳出力"
        '
        'cbTyouyou1
        '
        Me.cbTyouyou1.Location = New System.Drawing.Point(90, 164)
        Me.cbTyouyou1.Name = "cbTyouyou1"
        Me.cbTyouyou1.Size = New System.Drawing.Size(300, 33)
        Me.cbTyouyou1.TabIndex = 2
        Me.cbTyouyou1.Text = "【3001】帳票印刷（施設選択）"
        '
        'cbTyouyou2
        '
        Me.cbTyouyou2.Location = New System.Drawing.Point(90, 204)
        Me.cbTyouyou2.Name = "cbTyouyou2"
        Me.cbTyouyou2.Size = New System.Drawing.Size(300, 33)
        Me.cbTyouyou2.TabIndex = 3
        Me.cbTyouyou2.Text = "【3001】帳票印刷（工事選択）"
        '
        'cbDataCheck
        '
        Me.cbDataCheck.Location = New System.Drawing.Point(90, 244)
        Me.cbDataCheck.Name = "cbDataCheck"
        Me.cbDataCheck.Size = New System.Drawing.Size(300, 33)
        Me.cbDataCheck.TabIndex = 4
        Me.cbDataCheck.Text = "【2101】データチェック"
        '
        'cbIchiSet
        '
        Me.cbIchiSet.Location = New System.Drawing.Point(90, 284)
        Me.cbIchiSet.Name = "cbIchiSet"
        Me.cbIchiSet.Size = New System.Drawing.Size(300, 33)
        Me.cbIchiSet.TabIndex = 5
        Me.cbIchiSet.Text = "位置図設定"
        '
        'cbDataOut
        '
        Me.cbDataOut.Location = New System.Drawing.Point(90, 324)
        Me.cbDataOut.Name = "cbDataOut"
        Me.cbDataOut.Size = New System.Drawing.Size(300, 33)
        Me.cbDataOut.TabIndex = 6
        Me.cbDataOut.Text = "【4001】電子納品データ出力"
        '
        'cbEnd
        '
        Me.cbEnd.Location = New System.Drawing.Point(90, 376)
        Me.cbEnd.Name = "cbEnd"
        Me.cbEnd.Size = New System.Drawing.Size(300, 33)
        Me.cbEnd.TabIndex = 7
        Me.cbEnd.Text = "終了"
        '
        'frmTop
        '
        Me.ClientSize = New System.Drawing.Size(480, 425)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblKoji)
        Me.Controls.Add(Me.cbKouji)
        Me.Controls.Add(Me.cbDaichou)
        Me.Controls.Add(Me.cbTyouyou1)
        Me.Controls.Add(Me.cbTyouyou2)
        Me.Controls.Add(Me.cbDataCheck)
        Me.Controls.Add(Me.cbIchiSet)
        Me.Controls.Add(Me.cbDataOut)
        Me.Controls.Add(Me.cbEnd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム"
        Me.ResumeLayout(False)

    End Sub
End Class
