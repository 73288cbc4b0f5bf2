<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIchiSet
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'このメソッドは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents pbSet As System.Windows.Forms.Button
	Public WithEvents tbKojiName As System.Windows.Forms.TextBox
	Public WithEvents pbBack As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents pbIchizuAdd As System.Windows.Forms.Button
	Public WithEvents pbIchizuDel As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIchiSet))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbIchizuAdd = New System.Windows.Forms.Button
        Me.cbHelp = New System.Windows.Forms.Button
        Me.pbSet = New System.Windows.Forms.Button
        Me.tbKojiName = New System.Windows.Forms.TextBox
        Me.pbBack = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.pbIchizuDel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbIchizuAdd
        '
        Me.pbIchizuAdd.BackColor = System.Drawing.SystemColors.Control
        Me.pbIchizuAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIchizuAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbIchizuAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbIchizuAdd.Location = New System.Drawing.Point(14, 244)
        Me.pbIchizuAdd.Name = "pbIchizuAdd"
        Me.pbIchizuAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbIchizuAdd.Size = New System.Drawing.Size(85, 26)
        Me.pbIchizuAdd.TabIndex = 8
        Me.pbIchizuAdd.Text = "追加"
        Me.ToolTip1.SetToolTip(Me.pbIchizuAdd, "図面情報の登録数を追加します。")
        Me.pbIchizuAdd.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(474, 19)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 5
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'pbSet
        '
        Me.pbSet.BackColor = System.Drawing.SystemColors.Control
        Me.pbSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbSet.Location = New System.Drawing.Point(129, 384)
        Me.pbSet.Name = "pbSet"
        Me.pbSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbSet.Size = New System.Drawing.Size(113, 33)
        Me.pbSet.TabIndex = 4
        Me.pbSet.Text = "登録"
        Me.pbSet.UseVisualStyleBackColor = False
        '
        'tbKojiName
        '
        Me.tbKojiName.AcceptsReturn = True
        Me.tbKojiName.BackColor = System.Drawing.SystemColors.Control
        Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiName.Location = New System.Drawing.Point(95, 21)
        Me.tbKojiName.MaxLength = 0
        Me.tbKojiName.Name = "tbKojiName"
        Me.tbKojiName.ReadOnly = True
        Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiName.Size = New System.Drawing.Size(362, 22)
        Me.tbKojiName.TabIndex = 1
        Me.tbKojiName.TabStop = False
        '
        'pbBack
        '
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Location = New System.Drawing.Point(280, 384)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.Size = New System.Drawing.Size(113, 33)
        Me.pbBack.TabIndex = 0
        Me.pbBack.Text = "戻る"
        Me.pbBack.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.DataGridView1)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.pbIchizuAdd)
        Me.Frame1.Controls.Add(Me.pbIchizuDel)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(56, 80)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(420, 284)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "位置図"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.DataGridView1.Location = New System.Drawing.Point(10, 25)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.Size = New System.Drawing.Size(400, 200)
        Me.DataGridView1.TabIndex = 10
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Text = "確認"
        Me.Column1.UseColumnTextForButtonValue = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 300
        '
        'Column3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Text = "…"
        Me.Column3.UseColumnTextForButtonValue = True
        Me.Column3.Width = 30
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.CausesValidation = False
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.HideSelection = False
        Me.Text1.Location = New System.Drawing.Point(203, 232)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(214, 49)
        Me.Text1.TabIndex = 9
        Me.Text1.TabStop = False
        Me.Text1.Text = "※位置図とは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　道路台帳附図、路線図等を基にデータ作成" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　した施設の位置が明確に判別できる情報を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　明記した図です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'pbIchizuDel
        '
        Me.pbIchizuDel.BackColor = System.Drawing.SystemColors.Control
        Me.pbIchizuDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIchizuDel.Enabled = False
        Me.pbIchizuDel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbIchizuDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbIchizuDel.Location = New System.Drawing.Point(112, 244)
        Me.pbIchizuDel.Name = "pbIchizuDel"
        Me.pbIchizuDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbIchizuDel.Size = New System.Drawing.Size(85, 26)
        Me.pbIchizuDel.TabIndex = 7
        Me.pbIchizuDel.Text = "削除"
        Me.pbIchizuDel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(35, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(51, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "工事名"
        '
        'frmIchiSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(526, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.pbSet)
        Me.Controls.Add(Me.tbKojiName)
        Me.Controls.Add(Me.pbBack)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIchiSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　（位置図設定）"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region 
End Class
