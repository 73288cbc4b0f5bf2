<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmShisetuSet2
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents _moveF2_1 As System.Windows.Forms.Panel
    Public WithEvents lbKoMago As System.Windows.Forms.Label
    Public WithEvents _moveF2_0 As System.Windows.Forms.Panel
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents spShubetuSakusei As Spread.SpreadGrid
	Public WithEvents spKo_Mago As Spread.SpreadGrid
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    Public WithEvents cbDataHelp As System.Windows.Forms.Button
    Public WithEvents cbDaichoOut As System.Windows.Forms.Button
	Public WithEvents cbDaichoSave As System.Windows.Forms.Button
	Public WithEvents cbBack As System.Windows.Forms.Button
	Public WithEvents cbDataPrint As System.Windows.Forms.Button
	Public WithEvents cbDataSave As System.Windows.Forms.Button
	Public WithEvents cbImgSet As System.Windows.Forms.Button
	Public WithEvents cmdRet As System.Windows.Forms.Button
	Public WithEvents moveF3 As System.Windows.Forms.Panel
    Public WithEvents cbHelp As System.Windows.Forms.Button
    Public WithEvents tbKoji As System.Windows.Forms.TextBox
    Public WithEvents tbShisetu As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents moveF1 As System.Windows.Forms.Panel
    Public WithEvents moveF2 As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShisetuSet2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._moveF2_1 = New System.Windows.Forms.Panel()
		Me._moveF2_0 = New System.Windows.Forms.Panel()
		Me.lbKoMago = New System.Windows.Forms.Label()
		Me.Picture1 = New System.Windows.Forms.PictureBox()
		Me.spShubetuSakusei = New Spread.SpreadGrid()
		Me.spKo_Mago = New Spread.SpreadGrid()
		Me.moveF3 = New System.Windows.Forms.Panel()
		Me.cbDataHelp = New System.Windows.Forms.Button()
		Me.cbDaichoOut = New System.Windows.Forms.Button()
		Me.cbDaichoSave = New System.Windows.Forms.Button()
		Me.cbBack = New System.Windows.Forms.Button()
		Me.cbDataPrint = New System.Windows.Forms.Button()
		Me.cbDataSave = New System.Windows.Forms.Button()
		Me.cbImgSet = New System.Windows.Forms.Button()
		Me.cmdRet = New System.Windows.Forms.Button()
		Me.moveF1 = New System.Windows.Forms.Panel()
		Me.cbHelp = New System.Windows.Forms.Button()
		Me.tbKoji = New System.Windows.Forms.TextBox()
		Me.tbShisetu = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.moveF2 = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
		Me._moveF2_0.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.moveF3.SuspendLayout()
		Me.moveF1.SuspendLayout()
		CType(Me.moveF2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_moveF2_1
		'
		Me._moveF2_1.BackColor = System.Drawing.SystemColors.Control
		Me._moveF2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._moveF2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF2.SetIndex(Me._moveF2_1, CType(1, Short))
		Me._moveF2_1.Location = New System.Drawing.Point(1, 126)
		Me._moveF2_1.Name = "_moveF2_1"
		Me._moveF2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._moveF2_1.Size = New System.Drawing.Size(44, 178)
		Me._moveF2_1.TabIndex = 17
		Me._moveF2_1.TabStop = True
		Me._moveF2_1.Visible = False
		'
		'_moveF2_0
		'
		Me._moveF2_0.BackColor = System.Drawing.SystemColors.Control
		Me._moveF2_0.Controls.Add(Me.lbKoMago)
		Me._moveF2_0.Controls.Add(Me.spKo_Mago)
		Me._moveF2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._moveF2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF2.SetIndex(Me._moveF2_0, CType(0, Short))
		Me._moveF2_0.Location = New System.Drawing.Point(559, 87)
		Me._moveF2_0.Name = "_moveF2_0"
		Me._moveF2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._moveF2_0.Size = New System.Drawing.Size(209, 309)
		Me._moveF2_0.TabIndex = 14
		Me._moveF2_0.TabStop = True
		'
		'lbKoMago
		'
		Me.lbKoMago.BackColor = System.Drawing.SystemColors.Control
		Me.lbKoMago.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbKoMago.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbKoMago.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbKoMago.Location = New System.Drawing.Point(26, 2)
		Me.lbKoMago.Name = "lbKoMago"
		Me.lbKoMago.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbKoMago.Size = New System.Drawing.Size(121, 17)
		Me.lbKoMago.TabIndex = 16
		Me.lbKoMago.Text = "詳細情報"
		Me.lbKoMago.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'spKo_Mago
		'
		Me.spKo_Mago.ColumnHeadersVisible = False
		Me.spKo_Mago.RowHeadersVisible = False
		Me.spKo_Mago.Columns.Add(New System.Windows.Forms.DataGridViewButtonColumn With {.Width = 180, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable})
		Me.spKo_Mago.Location = New System.Drawing.Point(8, 24)
		Me.spKo_Mago.Name = "spKo_Mago"
		Me.spKo_Mago.Size = New System.Drawing.Size(193, 277)
		Me.spKo_Mago.TabIndex = 17
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(40, 96)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(513, 297)
		Me.Picture1.TabIndex = 1
		Me.Picture1.Controls.Add(Me.spShubetuSakusei)
		'
		'spShubetuSakusei
		'
		Me.spShubetuSakusei.Dock = System.Windows.Forms.DockStyle.Fill
		Me.spShubetuSakusei.RowHeadersVisible = False
		Me.spShubetuSakusei.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() { _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "ＤＢ項目名", .Visible = False, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}, _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "項目名", .ReadOnly = True, .Width = 150, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}, _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "入力欄", .Width = 200, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}, _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "単位", .ReadOnly = True, .Width = 50, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}, _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "標記形式", .ReadOnly = True, .Width = 70, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}, _
			New System.Windows.Forms.DataGridViewTextBoxColumn With {.HeaderText = "コード変換表ＮＯ", .ReadOnly = True, .Visible = False, .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable}})
		Me.spShubetuSakusei.Name = "spShubetuSakusei"
		Me.spShubetuSakusei.TabIndex = 0
		'
		'moveF3
		'
		Me.moveF3.BackColor = System.Drawing.SystemColors.Control
		Me.moveF3.Controls.Add(Me.cbDataHelp)
		Me.moveF3.Controls.Add(Me.cbDaichoOut)
		Me.moveF3.Controls.Add(Me.cbDaichoSave)
		Me.moveF3.Controls.Add(Me.cbBack)
		Me.moveF3.Controls.Add(Me.cbDataPrint)
		Me.moveF3.Controls.Add(Me.cbDataSave)
		Me.moveF3.Controls.Add(Me.cbImgSet)
		Me.moveF3.Controls.Add(Me.cmdRet)
		Me.moveF3.Cursor = System.Windows.Forms.Cursors.Default
		Me.moveF3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF3.Location = New System.Drawing.Point(40, 398)
		Me.moveF3.Name = "moveF3"
		Me.moveF3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.moveF3.Size = New System.Drawing.Size(705, 125)
		Me.moveF3.TabIndex = 3
		Me.moveF3.TabStop = True
		'
		'cbDataHelp
		'
		Me.cbDataHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cbDataHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDataHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDataHelp.Location = New System.Drawing.Point(406, 2)
		Me.cbDataHelp.Name = "cbDataHelp"
		Me.cbDataHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDataHelp.Size = New System.Drawing.Size(100, 25)
		Me.cbDataHelp.TabIndex = 0
		Me.cbDataHelp.Text = "項目の解説"
		Me.cbDataHelp.UseVisualStyleBackColor = False
		'
		'cbDaichoOut
		'
		Me.cbDaichoOut.BackColor = System.Drawing.SystemColors.Control
		Me.cbDaichoOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDaichoOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDaichoOut.Location = New System.Drawing.Point(336, 42)
		Me.cbDaichoOut.Name = "cbDaichoOut"
		Me.cbDaichoOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDaichoOut.Size = New System.Drawing.Size(100, 33)
		Me.cbDaichoOut.TabIndex = 15
		Me.cbDaichoOut.Text = "道路台帳出力"
		Me.cbDaichoOut.UseVisualStyleBackColor = False
		'
		'cbDaichoSave
		'
		Me.cbDaichoSave.BackColor = System.Drawing.SystemColors.Control
		Me.cbDaichoSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDaichoSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDaichoSave.Location = New System.Drawing.Point(228, 42)
		Me.cbDaichoSave.Name = "cbDaichoSave"
		Me.cbDaichoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDaichoSave.Size = New System.Drawing.Size(100, 33)
		Me.cbDaichoSave.TabIndex = 19
		Me.cbDaichoSave.Text = "道路台帳読込"
		Me.cbDaichoSave.UseVisualStyleBackColor = False
		'
		'cbBack
		'
		Me.cbBack.BackColor = System.Drawing.SystemColors.Control
		Me.cbBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbBack.Location = New System.Drawing.Point(604, 42)
		Me.cbBack.Name = "cbBack"
		Me.cbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbBack.Size = New System.Drawing.Size(100, 33)
		Me.cbBack.TabIndex = 8
		Me.cbBack.Text = "戻る"
		Me.cbBack.UseVisualStyleBackColor = False
		'
		'cbDataPrint
		'
		Me.cbDataPrint.BackColor = System.Drawing.SystemColors.Control
		Me.cbDataPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDataPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDataPrint.Location = New System.Drawing.Point(0, 42)
		Me.cbDataPrint.Name = "cbDataPrint"
		Me.cbDataPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDataPrint.Size = New System.Drawing.Size(100, 33)
		Me.cbDataPrint.TabIndex = 7
		Me.cbDataPrint.Text = "データ印刷"
		Me.cbDataPrint.UseVisualStyleBackColor = False
		'
		'cbDataSave
		'
		Me.cbDataSave.BackColor = System.Drawing.SystemColors.Control
		Me.cbDataSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDataSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDataSave.Location = New System.Drawing.Point(108, 42)
		Me.cbDataSave.Name = "cbDataSave"
		Me.cbDataSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDataSave.Size = New System.Drawing.Size(100, 33)
		Me.cbDataSave.TabIndex = 6
		Me.cbDataSave.Text = "データ登録"
		Me.cbDataSave.UseVisualStyleBackColor = False
		'
		'cbImgSet
		'
		Me.cbImgSet.BackColor = System.Drawing.SystemColors.Control
		Me.cbImgSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbImgSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbImgSet.Location = New System.Drawing.Point(464, 42)
		Me.cbImgSet.Name = "cbImgSet"
		Me.cbImgSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbImgSet.Size = New System.Drawing.Size(100, 33)
		Me.cbImgSet.TabIndex = 5
		Me.cbImgSet.Text = "画像設定"
		Me.cbImgSet.UseVisualStyleBackColor = False
		'
		'cmdRet
		'
		Me.cmdRet.BackColor = System.Drawing.SystemColors.Control
		Me.cmdRet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRet.Enabled = False
		Me.cmdRet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRet.Location = New System.Drawing.Point(0, 2)
		Me.cmdRet.Name = "cmdRet"
		Me.cmdRet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRet.Size = New System.Drawing.Size(169, 25)
		Me.cmdRet.TabIndex = 4
		Me.cmdRet.Text = "前回の入力データの再利用"
		Me.cmdRet.UseVisualStyleBackColor = False
		'
		'moveF1
		'
		Me.moveF1.BackColor = System.Drawing.SystemColors.Control
		Me.moveF1.Controls.Add(Me.cbHelp)
		Me.moveF1.Controls.Add(Me.tbKoji)
		Me.moveF1.Controls.Add(Me.tbShisetu)
		Me.moveF1.Controls.Add(Me.Label2)
		Me.moveF1.Controls.Add(Me.Label1)
		Me.moveF1.Cursor = System.Windows.Forms.Cursors.Default
		Me.moveF1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.moveF1.Location = New System.Drawing.Point(63, 2)
		Me.moveF1.Name = "moveF1"
		Me.moveF1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.moveF1.Size = New System.Drawing.Size(694, 92)
		Me.moveF1.TabIndex = 9
		Me.moveF1.TabStop = True
		'
		'cbHelp
		'
		Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
		Me.cbHelp.Location = New System.Drawing.Point(661, 22)
		Me.cbHelp.Name = "cbHelp"
		Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbHelp.Size = New System.Drawing.Size(31, 20)
		Me.cbHelp.TabIndex = 18
		Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cbHelp.UseVisualStyleBackColor = False
		'
		'tbKoji
		'
		Me.tbKoji.AcceptsReturn = True
		Me.tbKoji.BackColor = System.Drawing.SystemColors.Control
		Me.tbKoji.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbKoji.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbKoji.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbKoji.Location = New System.Drawing.Point(94, 12)
		Me.tbKoji.MaxLength = 0
		Me.tbKoji.Name = "tbKoji"
		Me.tbKoji.ReadOnly = True
		Me.tbKoji.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbKoji.Size = New System.Drawing.Size(430, 25)
		Me.tbKoji.TabIndex = 11
		'
		'tbShisetu
		'
		Me.tbShisetu.AcceptsReturn = True
		Me.tbShisetu.BackColor = System.Drawing.SystemColors.Control
		Me.tbShisetu.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbShisetu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbShisetu.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbShisetu.Location = New System.Drawing.Point(94, 52)
		Me.tbShisetu.MaxLength = 0
		Me.tbShisetu.Name = "tbShisetu"
		Me.tbShisetu.ReadOnly = True
		Me.tbShisetu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbShisetu.Size = New System.Drawing.Size(430, 25)
		Me.tbShisetu.TabIndex = 10
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(32, 56)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(73, 17)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = "施設名"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(32, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(73, 17)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "工事名"
		'
		'frmShisetuSet2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(781, 495)
		Me.Controls.Add(Me._moveF2_1)
		Me.Controls.Add(Me._moveF2_0)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.moveF3)
		Me.Controls.Add(Me.moveF1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(188, 89)
		Me.Name = "frmShisetuSet2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "【2003】　道路施設基本データ作成システム　（データ作成：作成）"
		Me._moveF2_0.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.moveF3.ResumeLayout(False)
		Me.moveF1.ResumeLayout(False)
		CType(Me.moveF2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
