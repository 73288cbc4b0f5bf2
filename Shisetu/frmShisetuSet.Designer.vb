<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmShisetuSet
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'コンポーネント デザイナをサポートするために必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために  Dispose をオーバーライドします。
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
	Public WithEvents cbDaichoOut As System.Windows.Forms.Button
	Public WithEvents cbDaichoSave As System.Windows.Forms.Button
	Public WithEvents cbDataHelp As System.Windows.Forms.Button
	Public WithEvents cbBack As System.Windows.Forms.Button
	Public WithEvents cbDataPrint As System.Windows.Forms.Button
	Public WithEvents cbDataSave As System.Windows.Forms.Button
	Public WithEvents cbImgSet As System.Windows.Forms.Button
	Public WithEvents cmdRet As System.Windows.Forms.Button
	Public WithEvents moveF3 As System.Windows.Forms.Panel
	Public WithEvents moveF2 As System.Windows.Forms.PictureBox
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents tbKoji As System.Windows.Forms.TextBox
	Public WithEvents tbShisetu As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents moveF1 As System.Windows.Forms.Panel
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents spShubetuSakusei As Spread.SpreadGrid
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して修正できます。
	'コード エディタを使って修正しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmShisetuSet))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.moveF3 = New System.Windows.Forms.Panel()
        Me.cbDaichoOut = New System.Windows.Forms.Button()
        Me.cbDaichoSave = New System.Windows.Forms.Button()
        Me.cbDataHelp = New System.Windows.Forms.Button()
        Me.cbBack = New System.Windows.Forms.Button()
        Me.cbDataPrint = New System.Windows.Forms.Button()
        Me.cbDataSave = New System.Windows.Forms.Button()
        Me.cbImgSet = New System.Windows.Forms.Button()
        Me.cmdRet = New System.Windows.Forms.Button()
        Me.moveF2 = New System.Windows.Forms.PictureBox()
        Me.moveF1 = New System.Windows.Forms.Panel()
        Me.cbHelp = New System.Windows.Forms.Button()
        Me.tbKoji = New System.Windows.Forms.TextBox()
        Me.tbShisetu = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.spShubetuSakusei = New Spread.SpreadGrid()
        Me.moveF3.SuspendLayout()
        Me.moveF1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmShisetuSet
        '
        Me.Text = "【2003】　道路施設基本データ作成システム　（データ作成：作成）"
        Me.ClientSize = New System.Drawing.Size(654, 515)
        Me.Location = New System.Drawing.Point(159, 104)
        Me.Icon = CType(resources.GetObject("frmShisetuSet.Icon"), System.Drawing.Icon)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmShisetuSet"
        '
        'moveF3
        '
        Me.moveF3.Size = New System.Drawing.Size(611, 117)
        Me.moveF3.Location = New System.Drawing.Point(16, 412)
        Me.moveF3.TabIndex = 9
        Me.moveF3.Dock = System.Windows.Forms.DockStyle.None
        Me.moveF3.BackColor = System.Drawing.SystemColors.Control
        Me.moveF3.CausesValidation = True
        Me.moveF3.Enabled = True
        Me.moveF3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.moveF3.Cursor = System.Windows.Forms.Cursors.Default
        Me.moveF3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.moveF3.TabStop = True
        Me.moveF3.Visible = True
        Me.moveF3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.moveF3.Name = "moveF3"
        '
        'cbDaichoOut
        '
        Me.cbDaichoOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbDaichoOut.Text = "道路台帳出力"
        Me.cbDaichoOut.Size = New System.Drawing.Size(84, 33)
        Me.cbDaichoOut.Location = New System.Drawing.Point(302, 36)
        Me.cbDaichoOut.TabIndex = 0
        Me.cbDaichoOut.BackColor = System.Drawing.SystemColors.Control
        Me.cbDaichoOut.CausesValidation = True
        Me.cbDaichoOut.Enabled = True
        Me.cbDaichoOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDaichoOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDaichoOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDaichoOut.TabStop = True
        Me.cbDaichoOut.Name = "cbDaichoOut"
        '
        'cbDaichoSave
        '
        Me.cbDaichoSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbDaichoSave.Text = "道路台帳読込"
        Me.cbDaichoSave.Size = New System.Drawing.Size(84, 33)
        Me.cbDaichoSave.Location = New System.Drawing.Point(212, 36)
        Me.cbDaichoSave.TabIndex = 17
        Me.cbDaichoSave.BackColor = System.Drawing.SystemColors.Control
        Me.cbDaichoSave.CausesValidation = True
        Me.cbDaichoSave.Enabled = True
        Me.cbDaichoSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDaichoSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDaichoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDaichoSave.TabStop = True
        Me.cbDaichoSave.Name = "cbDaichoSave"
        '
        'cbDataHelp
        '
        Me.cbDataHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbDataHelp.Text = "項目の解説"
        Me.cbDataHelp.Size = New System.Drawing.Size(84, 25)
        Me.cbDataHelp.Location = New System.Drawing.Point(474, 0)
        Me.cbDataHelp.TabIndex = 16
        Me.cbDataHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbDataHelp.CausesValidation = True
        Me.cbDataHelp.Enabled = True
        Me.cbDataHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDataHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDataHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDataHelp.TabStop = True
        Me.cbDataHelp.Name = "cbDataHelp"
        '
        'cbBack
        '
        Me.cbBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbBack.Text = "戻る"
        Me.cbBack.Size = New System.Drawing.Size(84, 33)
        Me.cbBack.Location = New System.Drawing.Point(498, 36)
        Me.cbBack.TabIndex = 14
        Me.cbBack.BackColor = System.Drawing.SystemColors.Control
        Me.cbBack.CausesValidation = True
        Me.cbBack.Enabled = True
        Me.cbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBack.TabStop = True
        Me.cbBack.Name = "cbBack"
        '
        'cbDataPrint
        '
        Me.cbDataPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbDataPrint.Text = "データ印刷"
        Me.cbDataPrint.Size = New System.Drawing.Size(84, 33)
        Me.cbDataPrint.Location = New System.Drawing.Point(24, 36)
        Me.cbDataPrint.TabIndex = 13
        Me.cbDataPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cbDataPrint.CausesValidation = True
        Me.cbDataPrint.Enabled = True
        Me.cbDataPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDataPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDataPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDataPrint.TabStop = True
        Me.cbDataPrint.Name = "cbDataPrint"
        '
        'cbDataSave
        '
        Me.cbDataSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbDataSave.Text = "データ登録"
        Me.cbDataSave.Size = New System.Drawing.Size(84, 33)
        Me.cbDataSave.Location = New System.Drawing.Point(114, 36)
        Me.cbDataSave.TabIndex = 12
        Me.cbDataSave.BackColor = System.Drawing.SystemColors.Control
        Me.cbDataSave.CausesValidation = True
        Me.cbDataSave.Enabled = True
        Me.cbDataSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDataSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDataSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDataSave.TabStop = True
        Me.cbDataSave.Name = "cbDataSave"
        '
        'cbImgSet
        '
        Me.cbImgSet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbImgSet.Text = "画像設定"
        Me.cbImgSet.Size = New System.Drawing.Size(84, 33)
        Me.cbImgSet.Location = New System.Drawing.Point(400, 36)
        Me.cbImgSet.TabIndex = 11
        Me.cbImgSet.BackColor = System.Drawing.SystemColors.Control
        Me.cbImgSet.CausesValidation = True
        Me.cbImgSet.Enabled = True
        Me.cbImgSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbImgSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbImgSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbImgSet.TabStop = True
        Me.cbImgSet.Name = "cbImgSet"
        '
        'cmdRet
        '
        Me.cmdRet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdRet.Text = "前回の入力データの再利用"
        Me.cmdRet.Enabled = False
        Me.cmdRet.Size = New System.Drawing.Size(169, 25)
        Me.cmdRet.Location = New System.Drawing.Point(44, 0)
        Me.cmdRet.TabIndex = 10
        Me.cmdRet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRet.CausesValidation = True
        Me.cmdRet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRet.TabStop = True
        Me.cmdRet.Name = "cmdRet"
        '
        'moveF2
        '
        Me.moveF2.Size = New System.Drawing.Size(71, 168)
        Me.moveF2.Location = New System.Drawing.Point(4, 138)
        Me.moveF2.TabIndex = 8
        Me.moveF2.Visible = False
        Me.moveF2.Dock = System.Windows.Forms.DockStyle.None
        Me.moveF2.BackColor = System.Drawing.SystemColors.Control
        Me.moveF2.CausesValidation = True
        Me.moveF2.Enabled = True
        Me.moveF2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.moveF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.moveF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.moveF2.TabStop = True
        Me.moveF2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.moveF2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.moveF2.Name = "moveF2"
        '
        'moveF1
        '
        Me.moveF1.Size = New System.Drawing.Size(589, 103)
        Me.moveF1.Location = New System.Drawing.Point(42, 5)
        Me.moveF1.TabIndex = 3
        Me.moveF1.Dock = System.Windows.Forms.DockStyle.None
        Me.moveF1.BackColor = System.Drawing.SystemColors.Control
        Me.moveF1.CausesValidation = True
        Me.moveF1.Enabled = True
        Me.moveF1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.moveF1.Cursor = System.Windows.Forms.Cursors.Default
        Me.moveF1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.moveF1.TabStop = True
        Me.moveF1.Visible = True
        Me.moveF1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.moveF1.Name = "moveF1"
        '
        'cbHelp
        '
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.Location = New System.Drawing.Point(553, 18)
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.TabIndex = 15
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.CausesValidation = True
        Me.cbHelp.Enabled = True
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.TabStop = True
        Me.cbHelp.Name = "cbHelp"
        '
        'tbKoji
        '
        Me.tbKoji.AutoSize = False
        Me.tbKoji.BackColor = System.Drawing.SystemColors.Control
        Me.tbKoji.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKoji.Size = New System.Drawing.Size(431, 25)
        Me.tbKoji.Location = New System.Drawing.Point(89, 20)
        Me.tbKoji.ReadOnly = True
        Me.tbKoji.TabIndex = 5
        Me.tbKoji.AcceptsReturn = True
        Me.tbKoji.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbKoji.CausesValidation = True
        Me.tbKoji.Enabled = True
        Me.tbKoji.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKoji.HideSelection = True
        Me.tbKoji.MaxLength = 0
        Me.tbKoji.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKoji.MultiLine = False
        Me.tbKoji.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKoji.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbKoji.TabStop = True
        Me.tbKoji.Visible = True
        Me.tbKoji.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbKoji.Name = "tbKoji"
        '
        'tbShisetu
        '
        Me.tbShisetu.AutoSize = False
        Me.tbShisetu.BackColor = System.Drawing.SystemColors.Control
        Me.tbShisetu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbShisetu.Size = New System.Drawing.Size(431, 25)
        Me.tbShisetu.Location = New System.Drawing.Point(89, 60)
        Me.tbShisetu.ReadOnly = True
        Me.tbShisetu.TabIndex = 4
        Me.tbShisetu.AcceptsReturn = True
        Me.tbShisetu.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbShisetu.CausesValidation = True
        Me.tbShisetu.Enabled = True
        Me.tbShisetu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbShisetu.HideSelection = True
        Me.tbShisetu.MaxLength = 0
        Me.tbShisetu.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbShisetu.MultiLine = False
        Me.tbShisetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbShisetu.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbShisetu.TabStop = True
        Me.tbShisetu.Visible = True
        Me.tbShisetu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbShisetu.Name = "tbShisetu"
        '
        'Label1
        '
        Me.Label1.Text = "工事名"
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.Location = New System.Drawing.Point(28, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Text = "施設名"
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.Location = New System.Drawing.Point(28, 64)
        Me.Label2.TabIndex = 6
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        '
        'Picture1
        '
        Me.Picture1.Size = New System.Drawing.Size(513, 297)
        Me.Picture1.Location = New System.Drawing.Point(71, 109)
        Me.Picture1.TabIndex = 1
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.None
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.CausesValidation = True
        Me.Picture1.Enabled = True
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = True
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Name = "Picture1"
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
        Me.spShubetuSakusei.TabIndex = 0
        Me.spShubetuSakusei.Name = "spShubetuSakusei"
        '
        'frmShisetuSet
        '
        Me.Controls.Add(moveF3)
        Me.Controls.Add(moveF2)
        Me.Controls.Add(moveF1)
        Me.Controls.Add(Picture1)
        Me.moveF3.Controls.Add(cbDaichoOut)
        Me.moveF3.Controls.Add(cbDaichoSave)
        Me.moveF3.Controls.Add(cbDataHelp)
        Me.moveF3.Controls.Add(cbBack)
        Me.moveF3.Controls.Add(cbDataPrint)
        Me.moveF3.Controls.Add(cbDataSave)
        Me.moveF3.Controls.Add(cbImgSet)
        Me.moveF3.Controls.Add(cmdRet)
        Me.moveF1.Controls.Add(cbHelp)
        Me.moveF1.Controls.Add(tbKoji)
        Me.moveF1.Controls.Add(tbShisetu)
        Me.moveF1.Controls.Add(Label1)
        Me.moveF1.Controls.Add(Label2)
        Me.Picture1.Controls.Add(spShubetuSakusei)
        Me.moveF3.ResumeLayout(False)
        Me.moveF1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
