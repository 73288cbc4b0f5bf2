<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShisetuSelect
#Region "Windows フォーム デザイナで必要です。"
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents pbAllSlct As System.Windows.Forms.Button
    Public WithEvents cbTuika As System.Windows.Forms.Button
    Public WithEvents cbShuusei As System.Windows.Forms.Button
    Public WithEvents cbBack As System.Windows.Forms.Button
    Public WithEvents cbDEL As System.Windows.Forms.Button
    Public WithEvents moveF3 As System.Windows.Forms.Panel
    Public WithEvents cbHelp As System.Windows.Forms.Button
    Public WithEvents tbKojiName As System.Windows.Forms.TextBox
    Public WithEvents tbKensu As System.Windows.Forms.TextBox
    Public WithEvents tbKoMago As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblKensu As System.Windows.Forms.Label
    Public WithEvents lbKoMago As System.Windows.Forms.Label
    Public WithEvents moveF1 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShisetuSelect))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.pbAllSlct = New System.Windows.Forms.Button
		Me.moveF3 = New System.Windows.Forms.Panel
		Me.cbDEL = New System.Windows.Forms.Button
		Me.cbTuika = New System.Windows.Forms.Button
		Me.cbShuusei = New System.Windows.Forms.Button
		Me.cbBack = New System.Windows.Forms.Button
		Me.moveF1 = New System.Windows.Forms.Panel
		Me.cbHelp = New System.Windows.Forms.Button
		Me.tbKojiName = New System.Windows.Forms.TextBox
		Me.tbKensu = New System.Windows.Forms.TextBox
		Me.tbKoMago = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblKensu = New System.Windows.Forms.Label
		Me.lbKoMago = New System.Windows.Forms.Label
		Me.DataGridView1 = New System.Windows.Forms.DataGridView
		Me.Column0 = New System.Windows.Forms.DataGridViewCheckBoxColumn
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.moveF3.SuspendLayout()
		Me.moveF1.SuspendLayout()
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pbAllSlct
		'
		Me.pbAllSlct.BackColor = System.Drawing.SystemColors.Control
		Me.pbAllSlct.Cursor = System.Windows.Forms.Cursors.Default
		Me.pbAllSlct.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.pbAllSlct.ForeColor = System.Drawing.SystemColors.ControlText
		Me.pbAllSlct.Location = New System.Drawing.Point(624, 64)
		Me.pbAllSlct.Name = "pbAllSlct"
		Me.pbAllSlct.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.pbAllSlct.Size = New System.Drawing.Size(91, 31)
		Me.pbAllSlct.TabIndex = 0
		Me.pbAllSlct.Text = "全施設選択"
		Me.pbAllSlct.UseVisualStyleBackColor = False
		'
		'moveF3
		'
		Me.moveF3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.moveF3.BackColor = System.Drawing.SystemColors.Control
		Me.moveF3.Controls.Add(Me.cbDEL)
		Me.moveF3.Controls.Add(Me.cbTuika)
		Me.moveF3.Controls.Add(Me.cbShuusei)
		Me.moveF3.Controls.Add(Me.cbBack)
		Me.moveF3.Cursor = System.Windows.Forms.Cursors.Default
		Me.moveF3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF3.Location = New System.Drawing.Point(67, 430)
		Me.moveF3.Name = "moveF3"
		Me.moveF3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.moveF3.Size = New System.Drawing.Size(628, 77)
		Me.moveF3.TabIndex = 2
		Me.moveF3.TabStop = True
		'
		'cbDEL
		'
		Me.cbDEL.BackColor = System.Drawing.SystemColors.Control
		Me.cbDEL.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDEL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDEL.Location = New System.Drawing.Point(314, 14)
		Me.cbDEL.Name = "cbDEL"
		Me.cbDEL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDEL.Size = New System.Drawing.Size(113, 33)
		Me.cbDEL.TabIndex = 3
		Me.cbDEL.Text = "削除"
		Me.cbDEL.UseVisualStyleBackColor = False
		'
		'cbTuika
		'
		Me.cbTuika.BackColor = System.Drawing.SystemColors.Control
		Me.cbTuika.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbTuika.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbTuika.Location = New System.Drawing.Point(40, 14)
		Me.cbTuika.Name = "cbTuika"
		Me.cbTuika.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbTuika.Size = New System.Drawing.Size(113, 33)
		Me.cbTuika.TabIndex = 6
		Me.cbTuika.Text = "データ読込"
		Me.cbTuika.UseVisualStyleBackColor = False
		'
		'cbShuusei
		'
		Me.cbShuusei.BackColor = System.Drawing.SystemColors.Control
		Me.cbShuusei.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbShuusei.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbShuusei.Location = New System.Drawing.Point(177, 14)
		Me.cbShuusei.Name = "cbShuusei"
		Me.cbShuusei.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbShuusei.Size = New System.Drawing.Size(113, 33)
		Me.cbShuusei.TabIndex = 5
		Me.cbShuusei.Text = "修正"
		Me.cbShuusei.UseVisualStyleBackColor = False
		'
		'cbBack
		'
		Me.cbBack.BackColor = System.Drawing.SystemColors.Control
		Me.cbBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbBack.Location = New System.Drawing.Point(451, 14)
		Me.cbBack.Name = "cbBack"
		Me.cbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbBack.Size = New System.Drawing.Size(113, 33)
		Me.cbBack.TabIndex = 4
		Me.cbBack.Text = "戻る"
		Me.cbBack.UseVisualStyleBackColor = False
		'
		'moveF1
		'
		Me.moveF1.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.moveF1.BackColor = System.Drawing.SystemColors.Control
		Me.moveF1.Controls.Add(Me.cbHelp)
		Me.moveF1.Controls.Add(Me.tbKojiName)
		Me.moveF1.Controls.Add(Me.tbKensu)
		Me.moveF1.Controls.Add(Me.tbKoMago)
		Me.moveF1.Controls.Add(Me.Label1)
		Me.moveF1.Controls.Add(Me.lblKensu)
		Me.moveF1.Controls.Add(Me.lbKoMago)
		Me.moveF1.Cursor = System.Windows.Forms.Cursors.Default
		Me.moveF1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF1.Location = New System.Drawing.Point(3, 3)
		Me.moveF1.Name = "moveF1"
		Me.moveF1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.moveF1.Size = New System.Drawing.Size(616, 96)
		Me.moveF1.TabIndex = 7
		Me.moveF1.TabStop = True
		'
		'cbHelp
		'
		Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
		Me.cbHelp.Location = New System.Drawing.Point(585, 15)
		Me.cbHelp.Name = "cbHelp"
		Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbHelp.Size = New System.Drawing.Size(31, 20)
		Me.cbHelp.TabIndex = 15
		Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cbHelp.UseVisualStyleBackColor = False
		'
		'tbKojiName
		'
		Me.tbKojiName.AcceptsReturn = True
		Me.tbKojiName.BackColor = System.Drawing.SystemColors.Control
		Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbKojiName.Location = New System.Drawing.Point(114, 13)
		Me.tbKojiName.MaxLength = 0
		Me.tbKojiName.Name = "tbKojiName"
		Me.tbKojiName.ReadOnly = True
		Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbKojiName.Size = New System.Drawing.Size(429, 22)
		Me.tbKojiName.TabIndex = 11
		'
		'tbKensu
		'
		Me.tbKensu.AcceptsReturn = True
		Me.tbKensu.BackColor = System.Drawing.SystemColors.Control
		Me.tbKensu.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbKensu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbKensu.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbKensu.Location = New System.Drawing.Point(77, 63)
		Me.tbKensu.MaxLength = 0
		Me.tbKensu.Name = "tbKensu"
		Me.tbKensu.ReadOnly = True
		Me.tbKensu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbKensu.Size = New System.Drawing.Size(41, 22)
		Me.tbKensu.TabIndex = 10
		Me.tbKensu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'tbKoMago
		'
		Me.tbKoMago.AcceptsReturn = True
		Me.tbKoMago.BackColor = System.Drawing.SystemColors.Control
		Me.tbKoMago.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbKoMago.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbKoMago.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbKoMago.Location = New System.Drawing.Point(138, 61)
		Me.tbKoMago.MaxLength = 0
		Me.tbKoMago.Name = "tbKoMago"
		Me.tbKoMago.ReadOnly = True
		Me.tbKoMago.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbKoMago.Size = New System.Drawing.Size(281, 22)
		Me.tbKoMago.TabIndex = 9
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(61, 17)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(57, 17)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "工事名"
		'
		'lblKensu
		'
		Me.lblKensu.BackColor = System.Drawing.SystemColors.Control
		Me.lblKensu.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKensu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKensu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKensu.Location = New System.Drawing.Point(37, 69)
		Me.lblKensu.Name = "lblKensu"
		Me.lblKensu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKensu.Size = New System.Drawing.Size(33, 17)
		Me.lblKensu.TabIndex = 13
		Me.lblKensu.Text = "件数"
		'
		'lbKoMago
		'
		Me.lbKoMago.BackColor = System.Drawing.SystemColors.Control
		Me.lbKoMago.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbKoMago.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbKoMago.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbKoMago.Location = New System.Drawing.Point(66, 65)
		Me.lbKoMago.Name = "lbKoMago"
		Me.lbKoMago.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbKoMago.Size = New System.Drawing.Size(71, 17)
		Me.lbKoMago.TabIndex = 12
		'
		'DataGridView1
		'
		Me.DataGridView1.AllowUserToAddRows = False
		Me.DataGridView1.AllowUserToDeleteRows = False
		Me.DataGridView1.AllowUserToResizeColumns = False
		Me.DataGridView1.AllowUserToResizeRows = False
		Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column0, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
		Me.DataGridView1.EnableHeadersVisualStyles = False
		Me.DataGridView1.Location = New System.Drawing.Point(43, 105)
		Me.DataGridView1.Name = "DataGridView1"
		Me.DataGridView1.RowHeadersVisible = False
		Me.DataGridView1.RowTemplate.Height = 21
		Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.DataGridView1.Size = New System.Drawing.Size(746, 319)
		Me.DataGridView1.TabIndex = 8
		'
		'Column0
		'
		Me.Column0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.Column0.HeaderText = " "
		Me.Column0.Name = "Column0"
		Me.Column0.ReadOnly = True
		Me.Column0.Width = 25
		'
		'Column1
		'
		Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
		Me.Column1.HeaderText = "施設名"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column1.Width = 80
		'
		'Column2
		'
		Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.Column2.HeaderText = "施設対応番号"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column2.Width = 120
		'
		'Column3
		'
		Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
		Me.Column3.HeaderText = "路線"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column3.Width = 60
		'
		'Column4
		'
		Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
		Me.Column4.HeaderText = "百米標"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column4.Width = 70
		'
		'Column5
		'
		Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column5.DefaultCellStyle = DataGridViewCellStyle5
		Me.Column5.HeaderText = "距離"
		Me.Column5.Name = "Column5"
		Me.Column5.ReadOnly = True
		Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column5.Width = 70
		'
		'Column6
		'
		Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.Column6.HeaderText = "名称"
		Me.Column6.Name = "Column6"
		Me.Column6.ReadOnly = True
		Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column6.Width = 80
		'
		'Column7
		'
		Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.Column7.DefaultCellStyle = DataGridViewCellStyle6
		Me.Column7.HeaderText = "データ区分"
		Me.Column7.Name = "Column7"
		Me.Column7.ReadOnly = True
		Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column7.Width = 80
		'
		'Column8
		'
		Me.Column8.HeaderText = "Column8"
		Me.Column8.Name = "Column8"
		Me.Column8.Visible = False
		Me.Column8.Width = 74
		'
		'frmShisetuSelect
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(839, 529)
		Me.Controls.Add(Me.DataGridView1)
		Me.Controls.Add(Me.pbAllSlct)
		Me.Controls.Add(Me.moveF3)
		Me.Controls.Add(Me.moveF1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(133, 164)
		Me.Name = "frmShisetuSelect"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "【2001】　道路施設基本データ作成システム　（データ読込：施設選択）"
		Me.moveF3.ResumeLayout(False)
		Me.moveF1.ResumeLayout(False)
		Me.moveF1.PerformLayout()
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column0 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

End Class
