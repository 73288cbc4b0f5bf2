<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataIn
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents drvRead As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents dirRead As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents filRead As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents pbRun As System.Windows.Forms.Button
    Public WithEvents pbBack As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.drvRead = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.dirRead = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.filRead = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.pbRun = New System.Windows.Forms.Button
        Me.pbBack = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(560, 20)
        '
        'drvRead
        '
        Me.drvRead.FormattingEnabled = True
        Me.drvRead.Location = New System.Drawing.Point(12, 40)
        Me.drvRead.Name = "drvRead"
        Me.drvRead.Size = New System.Drawing.Size(298, 21)
        Me.drvRead.TabIndex = 0
        '
        'dirRead
        '
        Me.dirRead.FormattingEnabled = True
        Me.dirRead.IntegralHeight = False
        Me.dirRead.Location = New System.Drawing.Point(12, 70)
        Me.dirRead.Name = "dirRead"
        Me.dirRead.Size = New System.Drawing.Size(298, 220)
        Me.dirRead.TabIndex = 1
        '
        'filRead
        '
        Me.filRead.FormattingEnabled = True
        Me.filRead.Location = New System.Drawing.Point(320, 70)
        Me.filRead.Name = "filRead"
        Me.filRead.Pattern = "*.dsj"
        Me.filRead.Size = New System.Drawing.Size(252, 220)
        Me.filRead.TabIndex = 2
        '
        'pbRun
        '
        Me.pbRun.Location = New System.Drawing.Point(340, 304)
        Me.pbRun.Name = "pbRun"
        Me.pbRun.Size = New System.Drawing.Size(113, 33)
        Me.pbRun.TabIndex = 3
        Me.pbRun.Text = "読込"
        '
        'pbBack
        '
        Me.pbBack.Location = New System.Drawing.Point(459, 304)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.Size = New System.Drawing.Size(113, 33)
        Me.pbBack.TabIndex = 4
        Me.pbBack.Text = "戻る"
        '
        'frmDataIn
        '
        Me.ClientSize = New System.Drawing.Size(584, 349)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.drvRead)
        Me.Controls.Add(Me.dirRead)
        Me.Controls.Add(Me.filRead)
        Me.Controls.Add(Me.pbRun)
        Me.Controls.Add(Me.pbBack)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDataIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　（既存データ読込）"
        Me.ResumeLayout(False)

    End Sub
End Class
