<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShubetuSelect
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cbAllSelect As System.Windows.Forms.Button
    Public WithEvents cbHelp As System.Windows.Forms.Button
    Public WithEvents cbShubetuSelect3 As System.Windows.Forms.Button
    Public WithEvents cbShubetuSelect2 As System.Windows.Forms.Button
    Public WithEvents cbShubetuSelect As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cbBack As System.Windows.Forms.Button
    Public WithEvents tbKojiName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShubetuSelect))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbAllSelect = New System.Windows.Forms.Button()
        Me.cbHelp = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cbShubetuSelect3 = New System.Windows.Forms.Button()
        Me.cbShubetuSelect2 = New System.Windows.Forms.Button()
        Me.cbShubetuSelect = New System.Windows.Forms.Button()
        Me.cbBack = New System.Windows.Forms.Button()
        Me.tbKojiName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbAllSelect
        '
        Me.cbAllSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cbAllSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAllSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbAllSelect.Location = New System.Drawing.Point(496, 40)
        Me.cbAllSelect.Name = "cbAllSelect"
        Me.cbAllSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbAllSelect.Size = New System.Drawing.Size(81, 33)
        Me.cbAllSelect.TabIndex = 10
        Me.cbAllSelect.Text = "全施設選択"
        Me.cbAllSelect.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(547, 14)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 8
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cbShubetuSelect3)
        Me.Frame1.Controls.Add(Me.cbShubetuSelect2)
        Me.Frame1.Controls.Add(Me.cbShubetuSelect)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(77, 372)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(239, 89)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "選択実行"
        '
        'cbShubetuSelect3
        '
        Me.cbShubetuSelect3.BackColor = System.Drawing.SystemColors.Control
        Me.cbShubetuSelect3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbShubetuSelect3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbShubetuSelect3.Location = New System.Drawing.Point(124, 24)
        Me.cbShubetuSelect3.Name = "cbShubetuSelect3"
        Me.cbShubetuSelect3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbShubetuSelect3.Size = New System.Drawing.Size(97, 45)
        Me.cbShubetuSelect3.TabIndex = 9
        Me.cbShubetuSelect3.Text = "道路台帳読込"
        Me.cbShubetuSelect3.UseVisualStyleBackColor = False
        '
        'cbShubetuSelect2
        '
        Me.cbShubetuSelect2.BackColor = System.Drawing.SystemColors.Control
        Me.cbShubetuSelect2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbShubetuSelect2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbShubetuSelect2.Location = New System.Drawing.Point(16, 24)
        Me.cbShubetuSelect2.Name = "cbShubetuSelect2"
        Me.cbShubetuSelect2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbShubetuSelect2.Size = New System.Drawing.Size(97, 45)
        Me.cbShubetuSelect2.TabIndex = 7
        Me.cbShubetuSelect2.Text = "　 既存データ　　　 読込・修正"
        Me.cbShubetuSelect2.UseVisualStyleBackColor = False
        '
        'cbShubetuSelect
        '
        Me.cbShubetuSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cbShubetuSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbShubetuSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbShubetuSelect.Location = New System.Drawing.Point(16, 24)
        Me.cbShubetuSelect.Name = "cbShubetuSelect"
        Me.cbShubetuSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbShubetuSelect.Size = New System.Drawing.Size(97, 45)
        Me.cbShubetuSelect.TabIndex = 6
        Me.cbShubetuSelect.Text = "新規作成"
        Me.cbShubetuSelect.UseVisualStyleBackColor = False
        '
        'cbBack
        '
        Me.cbBack.BackColor = System.Drawing.SystemColors.Control
        Me.cbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbBack.Location = New System.Drawing.Point(441, 396)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBack.Size = New System.Drawing.Size(97, 45)
        Me.cbBack.TabIndex = 1
        Me.cbBack.Text = "戻る"
        Me.cbBack.UseVisualStyleBackColor = False
        '
        'tbKojiName
        '
        Me.tbKojiName.AcceptsReturn = True
        Me.tbKojiName.BackColor = System.Drawing.SystemColors.Control
        Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiName.Location = New System.Drawing.Point(105, 45)
        Me.tbKojiName.MaxLength = 0
        Me.tbKojiName.Name = "tbKojiName"
        Me.tbKojiName.ReadOnly = True
        Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiName.Size = New System.Drawing.Size(382, 22)
        Me.tbKojiName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(25, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "工事名"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 21
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(105, 84)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DataGridView1.RowTemplate.Height = 19
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(380, 273)
        Me.DataGridView1.TabIndex = 11
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "施設番号"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        '
        'Column2
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "施設名"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 300
        '
        'frmShubetuSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(599, 494)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cbAllSelect)
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cbBack)
        Me.Controls.Add(Me.tbKojiName)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(235, 159)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShubetuSelect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "【2002】　道路施設基本データ作成システム　（データ読込：施設種別選択）"
        Me.Frame1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
