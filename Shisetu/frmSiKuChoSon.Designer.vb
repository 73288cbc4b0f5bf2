<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSiKuChoSon
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Public WithEvents cbOK As System.Windows.Forms.Button
    Public WithEvents cbBack As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.cbOK = New System.Windows.Forms.Button
        Me.cbBack = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnCount = 2
        Me.DataGridView1.Columns(0).HeaderText = "コード"
        Me.DataGridView1.Columns(1).HeaderText = "市区町村"
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(320, 300)
        Me.DataGridView1.TabIndex = 0
        '
        'cbOK
        '
        Me.cbOK.Location = New System.Drawing.Point(100, 322)
        Me.cbOK.Name = "cbOK"
        Me.cbOK.Size = New System.Drawing.Size(113, 33)
        Me.cbOK.TabIndex = 1
        Me.cbOK.Text = "選択"
        '
        'cbBack
        '
        Me.cbBack.Location = New System.Drawing.Point(219, 322)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.Size = New System.Drawing.Size(113, 33)
        Me.cbBack.TabIndex = 2
        Me.cbBack.Text = "戻る"
        '
        'frmSiKuChoSon
        '
        Me.ClientSize = New System.Drawing.Size(344, 367)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cbOK)
        Me.Controls.Add(Me.cbBack)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSiKuChoSon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "市区町村選択"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
