<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm2002_1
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
    Public WithEvents tbSisetu As System.Windows.Forms.TextBox
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Public WithEvents Column0 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents moveF3 As System.Windows.Forms.Panel
    Public WithEvents cbAllSelect As System.Windows.Forms.Button
    Public WithEvents cbOK As System.Windows.Forms.Button
    Public WithEvents cbBack As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbSisetu = New System.Windows.Forms.TextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column0 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.moveF3 = New System.Windows.Forms.Panel
        Me.cbAllSelect = New System.Windows.Forms.Button
        Me.cbOK = New System.Windows.Forms.Button
        Me.cbBack = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.moveF3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = "施設名"
        '
        'tbSisetu
        '
        Me.tbSisetu.Location = New System.Drawing.Point(76, 12)
        Me.tbSisetu.Name = "tbSisetu"
        Me.tbSisetu.ReadOnly = True
        Me.tbSisetu.Size = New System.Drawing.Size(300, 20)
        Me.tbSisetu.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Columns.Add(Me.Column0)
        Me.DataGridView1.ColumnCount = 4
        Me.DataGridView1.Columns(1).HeaderText = "路線"
        Me.DataGridView1.Columns(1).ReadOnly = True
        Me.DataGridView1.Columns(2).HeaderText = "現旧区分Ｃ"
        Me.DataGridView1.Columns(2).ReadOnly = True
        Me.DataGridView1.Columns(3).HeaderText = "整理番号１"
        Me.DataGridView1.Columns(3).ReadOnly = True
        Me.DataGridView1.Location = New System.Drawing.Point(12, 42)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(460, 260)
        Me.DataGridView1.TabIndex = 0
        '
        'Column0
        '
        Me.Column0.HeaderText = "選択"
        Me.Column0.Name = "Column0"
        Me.Column0.Width = 40
        '
        'moveF3
        '
        Me.moveF3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.moveF3.Controls.Add(Me.cbAllSelect)
        Me.moveF3.Controls.Add(Me.cbOK)
        Me.moveF3.Controls.Add(Me.cbBack)
        Me.moveF3.Location = New System.Drawing.Point(66, 308)
        Me.moveF3.Name = "moveF3"
        Me.moveF3.Size = New System.Drawing.Size(352, 45)
        '
        'cbAllSelect
        '
        Me.cbAllSelect.Location = New System.Drawing.Point(0, 6)
        Me.cbAllSelect.Name = "cbAllSelect"
        Me.cbAllSelect.Size = New System.Drawing.Size(113, 33)
        Me.cbAllSelect.TabIndex = 1
        Me.cbAllSelect.Text = "全施設選択"
        '
        'cbOK
        '
        Me.cbOK.Location = New System.Drawing.Point(119, 6)
        Me.cbOK.Name = "cbOK"
        Me.cbOK.Size = New System.Drawing.Size(113, 33)
        Me.cbOK.TabIndex = 2
        Me.cbOK.Text = "読込"
        '
        'cbBack
        '
        Me.cbBack.Location = New System.Drawing.Point(238, 6)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.Size = New System.Drawing.Size(113, 33)
        Me.cbBack.TabIndex = 3
        Me.cbBack.Text = "戻る"
        '
        'frm2002_1
        '
        Me.ClientSize = New System.Drawing.Size(484, 361)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbSisetu)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.moveF3)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frm2002_1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　（既存データ施設選択）"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.moveF3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
