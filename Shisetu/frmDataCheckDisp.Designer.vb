<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDataCheckDisp
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents pbBack As System.Windows.Forms.Button
	Public WithEvents pbRun As System.Windows.Forms.Button
	Public WithEvents pbAllSlct As System.Windows.Forms.Button
	Public WithEvents txtOutPath As System.Windows.Forms.TextBox
	Public WithEvents pdDlgDisp As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataCheckDisp))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbHelp = New System.Windows.Forms.Button()
        Me.pbBack = New System.Windows.Forms.Button()
        Me.pbRun = New System.Windows.Forms.Button()
        Me.pbAllSlct = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtOutPath = New System.Windows.Forms.TextBox()
        Me.pdDlgDisp = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column0 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(480, 40)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 5
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'pbBack
        '
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Location = New System.Drawing.Point(330, 448)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.Size = New System.Drawing.Size(113, 31)
        Me.pbBack.TabIndex = 4
        Me.pbBack.Text = "戻る"
        Me.pbBack.UseVisualStyleBackColor = False
        '
        'pbRun
        '
        Me.pbRun.BackColor = System.Drawing.SystemColors.Control
        Me.pbRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbRun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbRun.Location = New System.Drawing.Point(66, 448)
        Me.pbRun.Name = "pbRun"
        Me.pbRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbRun.Size = New System.Drawing.Size(113, 31)
        Me.pbRun.TabIndex = 3
        Me.pbRun.Text = "実行"
        Me.pbRun.UseVisualStyleBackColor = False
        '
        'pbAllSlct
        '
        Me.pbAllSlct.BackColor = System.Drawing.SystemColors.Control
        Me.pbAllSlct.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbAllSlct.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbAllSlct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbAllSlct.Location = New System.Drawing.Point(372, 30)
        Me.pbAllSlct.Name = "pbAllSlct"
        Me.pbAllSlct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbAllSlct.Size = New System.Drawing.Size(91, 31)
        Me.pbAllSlct.TabIndex = 2
        Me.pbAllSlct.Text = "全工種選択"
        Me.pbAllSlct.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtOutPath)
        Me.Frame1.Controls.Add(Me.pdDlgDisp)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(58, 372)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(394, 61)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "チェック結果出力先指定"
        '
        'txtOutPath
        '
        Me.txtOutPath.AcceptsReturn = True
        Me.txtOutPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutPath.Location = New System.Drawing.Point(14, 26)
        Me.txtOutPath.MaxLength = 0
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutPath.Size = New System.Drawing.Size(349, 19)
        Me.txtOutPath.TabIndex = 8
        '
        'pdDlgDisp
        '
        Me.pdDlgDisp.BackColor = System.Drawing.SystemColors.Control
        Me.pdDlgDisp.Cursor = System.Windows.Forms.Cursors.Default
        Me.pdDlgDisp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pdDlgDisp.Location = New System.Drawing.Point(364, 26)
        Me.pdDlgDisp.Name = "pdDlgDisp"
        Me.pdDlgDisp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pdDlgDisp.Size = New System.Drawing.Size(20, 20)
        Me.pdDlgDisp.TabIndex = 7
        Me.pdDlgDisp.Text = "…"
        Me.pdDlgDisp.UseVisualStyleBackColor = False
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
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column0, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(56, 68)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(407, 289)
        Me.DataGridView1.TabIndex = 15
        '
        'Column0
        '
        Me.Column0.HeaderText = " "
        Me.Column0.Name = "Column0"
        Me.Column0.ReadOnly = True
        Me.Column0.Width = 15
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column1.HeaderText = "工種(テーブル)名"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 220
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.HeaderText = "チェック日付"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 120
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Visible = False
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Visible = False
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column6.Visible = False
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.Visible = False
        Me.Column7.Width = 74
        '
        'frmDataCheckDisp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(531, 506)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.pbBack)
        Me.Controls.Add(Me.pbRun)
        Me.Controls.Add(Me.pbAllSlct)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataCheckDisp"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "【2101】　道路施設基本データ作成システム　（データチェック：条件指定）"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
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
#End Region
End Class
