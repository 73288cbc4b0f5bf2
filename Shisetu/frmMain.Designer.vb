<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Public WithEvents Column0 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents lblKensu As System.Windows.Forms.Label
    Public WithEvents tbKensu As System.Windows.Forms.TextBox
    Public WithEvents cbNew As System.Windows.Forms.Button
    Public WithEvents cbShuusei As System.Windows.Forms.Button
    Public WithEvents cbShisetu As System.Windows.Forms.Button
    Public WithEvents cbBack As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column0 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.lblKensu = New System.Windows.Forms.Label
        Me.tbKensu = New System.Windows.Forms.TextBox
        Me.cbNew = New System.Windows.Forms.Button
        Me.cbShuusei = New System.Windows.Forms.Button
        Me.cbShisetu = New System.Windows.Forms.Button
        Me.cbBack = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Columns.Add(Me.Column0)
        Me.DataGridView1.ColumnCount = 8
        Me.DataGridView1.Columns(1).HeaderText = "工事名称"
        Me.DataGridView1.Columns(2).HeaderText = "工事番号"
        Me.DataGridView1.Columns(3).HeaderText = "工事年度"
        Me.DataGridView1.Columns(4).HeaderText = "発注者名"
        Me.DataGridView1.Columns(5).HeaderText = "請負会社名"
        Me.DataGridView1.Columns(6).HeaderText = "請負責任者名"
        Me.DataGridView1.Columns(7).HeaderText = "請負者電話番号"
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(760, 380)
        Me.DataGridView1.TabIndex = 0
        '
        'Column0
        '
        Me.Column0.HeaderText = "選択"
        Me.Column0.Name = "Column0"
        Me.Column0.Width = 40
        '
        'lblKensu
        '
        Me.lblKensu.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lblKensu.Location = New System.Drawing.Point(12, 406)
        Me.lblKensu.Name = "lblKensu"
        Me.lblKensu.Size = New System.Drawing.Size(40, 20)
        Me.lblKensu.Text = "件数"
        '
        'tbKensu
        '
        Me.tbKensu.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.tbKensu.Location = New System.Drawing.Point(56, 403)
        Me.tbKensu.Name = "tbKensu"
        Me.tbKensu.ReadOnly = True
        Me.tbKensu.Size = New System.Drawing.Size(60, 20)
        Me.tbKensu.TabStop = False
        Me.tbKensu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbNew
        '
        Me.cbNew.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cbNew.Location = New System.Drawing.Point(288, 398)
        Me.cbNew.Name = "cbNew"
        Me.cbNew.Size = New System.Drawing.Size(113, 33)
        Me.cbNew.TabIndex = 1
        Me.cbNew.Text = "新規工事"
        '
        'cbShuusei
        '
        Me.cbShuusei.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cbShuusei.Location = New System.Drawing.Point(407, 398)
        Me.cbShuusei.Name = "cbShuusei"
        Me.cbShuusei.Size = New System.Drawing.Size(113, 33)
        Me.cbShuusei.TabIndex = 2
        Me.cbShuusei.Text = "工事情報修正"
        '
        'cbShisetu
        '
        Me.cbShisetu.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cbShisetu.Location = New System.Drawing.Point(526, 398)
        Me.cbShisetu.Name = "cbShisetu"
        Me.cbShisetu.Size = New System.Drawing.Size(113, 33)
        Me.cbShisetu.TabIndex = 3
        Me.cbShisetu.Text = "施設データ入力"
        '
        'cbBack
        '
        Me.cbBack.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cbBack.Location = New System.Drawing.Point(659, 398)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.Size = New System.Drawing.Size(113, 33)
        Me.cbBack.TabIndex = 4
        Me.cbBack.Text = "戻る"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(784, 443)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lblKensu)
        Me.Controls.Add(Me.tbKensu)
        Me.Controls.Add(Me.cbNew)
        Me.Controls.Add(Me.cbShuusei)
        Me.Controls.Add(Me.cbShisetu)
        Me.Controls.Add(Me.cbBack)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　工事一覧"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
