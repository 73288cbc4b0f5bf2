<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageThumb
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'フォームの初期化のため、この呼び出しは Windows フォーム デザイナーで必要です。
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
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ProgBar As System.Windows.Forms.ProgressBar
	Public WithEvents pdMount As System.Windows.Forms.Button
	Public WithEvents pbBack As System.Windows.Forms.Button
	Public WithEvents pbSet As System.Windows.Forms.Button
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents _optChoice_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optChoice_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents tbKojiName As System.Windows.Forms.TextBox
	Public WithEvents tbShisetuName As System.Windows.Forms.TextBox
	Public WithEvents _ImageKitThumb1_1 As AxIMAGEKIT7THUMBLib.AxImageKitThumb
	Public WithEvents _ImageKitThumb1_2 As AxIMAGEKIT7THUMBLib.AxImageKitThumb
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents ImageKitThumb1 As AxImageKitThumbArray.AxImageKitThumbArray
	Public WithEvents optChoice As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents mnuPopup_Disp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPopup_Del As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPopup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmImageThumb))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.pdMount = New System.Windows.Forms.Button()
        Me.pbBack = New System.Windows.Forms.Button()
        Me.pbSet = New System.Windows.Forms.Button()
        Me.cbHelp = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._optChoice_2 = New System.Windows.Forms.RadioButton()
        Me._optChoice_1 = New System.Windows.Forms.RadioButton()
        Me.tbKojiName = New System.Windows.Forms.TextBox()
        Me.tbShisetuName = New System.Windows.Forms.TextBox()
        Me._ImageKitThumb1_1 = New AxIMAGEKIT7THUMBLib.AxImageKitThumb()
        Me._ImageKitThumb1_2 = New AxIMAGEKIT7THUMBLib.AxImageKitThumb()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageKitThumb1 = New AxImageKitThumbArray.AxImageKitThumbArray(Me.components)
        Me.optChoice = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuPopup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopup_Disp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopup_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.Frame1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me._ImageKitThumb1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ImageKitThumb1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageKitThumb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optChoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "道路施設基本データ作成システム　（画像設定：写真ビューア）"
        Me.ClientSize = New System.Drawing.Size(534, 506)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.ControlBox = False
        Me.Icon = CType(resources.GetObject("frmImageThumb.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmImageThumb"
        Me.ProgBar.Size = New System.Drawing.Size(149, 17)
        Me.ProgBar.Location = New System.Drawing.Point(216, 112)
        Me.ProgBar.TabIndex = 14
        Me.ProgBar.Visible = False
        Me.ProgBar.Name = "ProgBar"
        Me.pdMount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pdMount.Text = "イメージ作成"
        Me.pdMount.Size = New System.Drawing.Size(113, 33)
        Me.pdMount.Location = New System.Drawing.Point(256, 96)
        Me.pdMount.TabIndex = 4
        Me.pdMount.BackColor = System.Drawing.SystemColors.Control
        Me.pdMount.CausesValidation = True
        Me.pdMount.Enabled = True
        Me.pdMount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pdMount.Cursor = System.Windows.Forms.Cursors.Default
        Me.pdMount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pdMount.TabStop = True
        Me.pdMount.Name = "pdMount"
        Me.pbBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pbBack.Text = "戻る"
        Me.pbBack.Size = New System.Drawing.Size(113, 33)
        Me.pbBack.Location = New System.Drawing.Point(396, 200)
        Me.pbBack.TabIndex = 6
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.CausesValidation = True
        Me.pbBack.Enabled = True
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.TabStop = True
        Me.pbBack.Name = "pbBack"
        Me.pbSet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pbSet.Text = "登録"
        Me.pbSet.Size = New System.Drawing.Size(113, 33)
        Me.pbSet.Location = New System.Drawing.Point(396, 158)
        Me.pbSet.TabIndex = 5
        Me.pbSet.BackColor = System.Drawing.SystemColors.Control
        Me.pbSet.CausesValidation = True
        Me.pbSet.Enabled = True
        Me.pbSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbSet.TabStop = True
        Me.pbSet.Name = "pbSet"
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.Location = New System.Drawing.Point(494, 22)
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.TabIndex = 7
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.CausesValidation = True
        Me.cbHelp.Enabled = True
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.TabStop = True
        Me.cbHelp.Name = "cbHelp"
        Me.Frame1.Text = "画像選択"
        Me.Frame1.Size = New System.Drawing.Size(179, 44)
        Me.Frame1.Location = New System.Drawing.Point(32, 90)
        Me.Frame1.TabIndex = 0
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Enabled = True
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Visible = True
        Me.Frame1.Name = "Frame1"
        Me._optChoice_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optChoice_2.Text = "写真"
        Me._optChoice_2.Size = New System.Drawing.Size(51, 19)
        Me._optChoice_2.Location = New System.Drawing.Point(102, 18)
        Me._optChoice_2.TabIndex = 2
        Me._optChoice_2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optChoice_2.BackColor = System.Drawing.SystemColors.Control
        Me._optChoice_2.CausesValidation = True
        Me._optChoice_2.Enabled = True
        Me._optChoice_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optChoice_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optChoice_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optChoice_2.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optChoice_2.TabStop = True
        Me._optChoice_2.Checked = False
        Me._optChoice_2.Visible = True
        Me._optChoice_2.Name = "_optChoice_2"
        Me._optChoice_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optChoice_1.Text = "図面"
        Me._optChoice_1.Size = New System.Drawing.Size(54, 18)
        Me._optChoice_1.Location = New System.Drawing.Point(28, 18)
        Me._optChoice_1.TabIndex = 1
        Me._optChoice_1.Checked = True
        Me._optChoice_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optChoice_1.BackColor = System.Drawing.SystemColors.Control
        Me._optChoice_1.CausesValidation = True
        Me._optChoice_1.Enabled = True
        Me._optChoice_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optChoice_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optChoice_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optChoice_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optChoice_1.TabStop = True
        Me._optChoice_1.Visible = True
        Me._optChoice_1.Name = "_optChoice_1"
        Me.tbKojiName.AutoSize = False
        Me.tbKojiName.BackColor = System.Drawing.SystemColors.Control
        Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiName.Size = New System.Drawing.Size(362, 25)
        Me.tbKojiName.Location = New System.Drawing.Point(112, 16)
        Me.tbKojiName.ReadOnly = True
        Me.tbKojiName.TabIndex = 9
        Me.tbKojiName.TabStop = False
        Me.tbKojiName.AcceptsReturn = True
        Me.tbKojiName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbKojiName.CausesValidation = True
        Me.tbKojiName.Enabled = True
        Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiName.HideSelection = True
        Me.tbKojiName.MaxLength = 0
        Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiName.MultiLine = False
        Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbKojiName.Visible = True
        Me.tbKojiName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbKojiName.Name = "tbKojiName"
        Me.tbShisetuName.AutoSize = False
        Me.tbShisetuName.BackColor = System.Drawing.SystemColors.Control
        Me.tbShisetuName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbShisetuName.Size = New System.Drawing.Size(362, 25)
        Me.tbShisetuName.Location = New System.Drawing.Point(112, 49)
        Me.tbShisetuName.ReadOnly = True
        Me.tbShisetuName.TabIndex = 8
        Me.tbShisetuName.TabStop = False
        Me.tbShisetuName.AcceptsReturn = True
        Me.tbShisetuName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbShisetuName.CausesValidation = True
        Me.tbShisetuName.Enabled = True
        Me.tbShisetuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbShisetuName.HideSelection = True
        Me.tbShisetuName.MaxLength = 0
        Me.tbShisetuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbShisetuName.MultiLine = False
        Me.tbShisetuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbShisetuName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbShisetuName.Visible = True
        Me.tbShisetuName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbShisetuName.Name = "tbShisetuName"
        Me._ImageKitThumb1_1.OcxState = CType(resources.GetObject("_ImageKitThumb1_1.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImageKitThumb1_1.Size = New System.Drawing.Size(341, 345)
        Me._ImageKitThumb1_1.Location = New System.Drawing.Point(32, 138)
        Me._ImageKitThumb1_1.TabIndex = 3
        Me._ImageKitThumb1_1.Name = "_ImageKitThumb1_1"
        Me._ImageKitThumb1_2.OcxState = CType(resources.GetObject("_ImageKitThumb1_2.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImageKitThumb1_2.Size = New System.Drawing.Size(341, 345)
        Me._ImageKitThumb1_2.Location = New System.Drawing.Point(32, 138)
        Me._ImageKitThumb1_2.TabIndex = 13
        Me._ImageKitThumb1_2.Visible = False
        Me._ImageKitThumb1_2.Name = "_ImageKitThumb1_2"
        Me.Label3.Text = "画像ファイルをドラッグ＆ドロップして下さい。"
        Me.Label3.Size = New System.Drawing.Size(257, 17)
        Me.Label3.Location = New System.Drawing.Point(40, 486)
        Me.Label3.TabIndex = 12
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Enabled = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = False
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.Label1.Text = "工事名"
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.Location = New System.Drawing.Point(32, 20)
        Me.Label1.TabIndex = 11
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
        Me.Label2.Text = "施設名"
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.Location = New System.Drawing.Point(32, 53)
        Me.Label2.TabIndex = 10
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
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Text = "ポップアップ"
        Me.mnuPopup.Visible = False
        Me.mnuPopup.Checked = False
        Me.mnuPopup.Enabled = True
        Me.mnuPopup_Disp.Name = "mnuPopup_Disp"
        Me.mnuPopup_Disp.Text = "表示"
        Me.mnuPopup_Disp.Checked = False
        Me.mnuPopup_Disp.Enabled = True
        Me.mnuPopup_Disp.Visible = True
        Me.mnuPopup_Del.Name = "mnuPopup_Del"
        Me.mnuPopup_Del.Text = "削除"
        Me.mnuPopup_Del.Checked = False
        Me.mnuPopup_Del.Enabled = True
        Me.mnuPopup_Del.Visible = True
        Me.Controls.Add(ProgBar)
        Me.Controls.Add(pdMount)
        Me.Controls.Add(pbBack)
        Me.Controls.Add(pbSet)
        Me.Controls.Add(cbHelp)
        Me.Controls.Add(Frame1)
        Me.Controls.Add(tbKojiName)
        Me.Controls.Add(tbShisetuName)
        Me.Controls.Add(_ImageKitThumb1_1)
        Me.Controls.Add(_ImageKitThumb1_2)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Label2)
        Me.Frame1.Controls.Add(_optChoice_2)
        Me.Frame1.Controls.Add(_optChoice_1)
        Me.ImageKitThumb1.SetIndex(_ImageKitThumb1_1, CType(1, Short))
        Me.ImageKitThumb1.SetIndex(_ImageKitThumb1_2, CType(2, Short))
        Me.optChoice.SetIndex(_optChoice_2, CType(2, Short))
        Me.optChoice.SetIndex(_optChoice_1, CType(1, Short))
        CType(Me.optChoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageKitThumb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ImageKitThumb1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ImageKitThumb1_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopup})
        Me.mnuPopup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopup_Disp, Me.mnuPopup_Del})
        Me.Controls.Add(MainMenu1)
        Me.Frame1.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
