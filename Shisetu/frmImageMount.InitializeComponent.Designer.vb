Partial Class frmImageMount
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageMount))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.pdDlgDisp = New System.Windows.Forms.Button
        Me.cbHelp = New System.Windows.Forms.Button
        Me.txtZumenSize = New System.Windows.Forms.TextBox
        Me.txtShisetuName = New System.Windows.Forms.TextBox
        Me.txtBaitaiName = New System.Windows.Forms.TextBox
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.txtMakeDate = New System.Windows.Forms.TextBox
        Me.txtZumenName = New System.Windows.Forms.TextBox
        Me.txtDispSort = New System.Windows.Forms.TextBox
        Me._FrameImage_0 = New System.Windows.Forms.GroupBox
        Me._ImgGazou_0 = New AxIMAGEKIT7Lib.AxImageKit
        Me._lblNotes_0 = New System.Windows.Forms.Label
        Me._txtComment_3 = New System.Windows.Forms.TextBox
        Me._txtComment_2 = New System.Windows.Forms.TextBox
        Me._txtComment_1 = New System.Windows.Forms.TextBox
        Me._txtComment_0 = New System.Windows.Forms.TextBox
        Me._ImgGazou_1 = New AxIMAGEKIT7Lib.AxImageKit
        Me._lblNotes_1 = New System.Windows.Forms.Label
        Me._ImgGazou_3 = New AxIMAGEKIT7Lib.AxImageKit
        Me._lblNotes_3 = New System.Windows.Forms.Label
        Me._ImgGazou_2 = New AxIMAGEKIT7Lib.AxImageKit
        Me._lblNotes_2 = New System.Windows.Forms.Label
        Me.ImgWork = New AxIMAGEKIT7Lib.AxImageKit
        Me.ImgWork2 = New AxIMAGEKIT7Lib.AxImageKit
        Me.cmbPattern = New System.Windows.Forms.ComboBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.pbRun = New System.Windows.Forms.Button
        Me.cmbZumen = New System.Windows.Forms.ComboBox
        Me._cmbDataKbn_0 = New System.Windows.Forms.ComboBox
        Me.ImgImgThumb = New AxIMAGEKIT7THUMBLib.AxImageKitThumb
        Me.ImgOrgThumb = New AxIMAGEKIT7THUMBLib.AxImageKitThumb
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.lblZumenSize = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me.lblKoushu = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label2_17 = New System.Windows.Forms.Label
        Me._Label2_16 = New System.Windows.Forms.Label
        Me._Label2_14 = New System.Windows.Forms.Label
        Me._Label2_15 = New System.Windows.Forms.Label
        Me._Label2_13 = New System.Windows.Forms.Label
        Me._Label2_12 = New System.Windows.Forms.Label
        Me._Label2_11 = New System.Windows.Forms.Label
        Me._Label2_10 = New System.Windows.Forms.Label
        Me._Label2_2 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me.FrameImage = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.ImgGazou = New AxImageKitArray.AxImageKitArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cmbDataKbn = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.lblNotes = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtComment = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me._FrameImage_0.SuspendLayout()
        CType(Me._ImgGazou_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ImgGazou_0.SuspendLayout()
        CType(Me._ImgGazou_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ImgGazou_1.SuspendLayout()
        CType(Me._ImgGazou_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ImgGazou_3.SuspendLayout()
        CType(Me._ImgGazou_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ImgGazou_2.SuspendLayout()
        CType(Me.ImgWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgWork2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgImgThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgOrgThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FrameImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgGazou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDataKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(16, 40)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(149, 17)
        Me.ProgBar.TabIndex = 47
        Me.ProgBar.Visible = False
        '
        'pdDlgDisp
        '
        Me.pdDlgDisp.BackColor = System.Drawing.SystemColors.Control
        Me.pdDlgDisp.Cursor = System.Windows.Forms.Cursors.Default
        Me.pdDlgDisp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pdDlgDisp.Location = New System.Drawing.Point(100, 111)
        Me.pdDlgDisp.Name = "pdDlgDisp"
        Me.pdDlgDisp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pdDlgDisp.Size = New System.Drawing.Size(78, 20)
        Me.pdDlgDisp.TabIndex = 42
        Me.pdDlgDisp.Text = "フォルダ指定"
        Me.pdDlgDisp.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(686, 10)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 41
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'txtZumenSize
        '
        Me.txtZumenSize.AcceptsReturn = True
        Me.txtZumenSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtZumenSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZumenSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtZumenSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZumenSize.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtZumenSize.Location = New System.Drawing.Point(534, 52)
        Me.txtZumenSize.MaxLength = 2
        Me.txtZumenSize.Name = "txtZumenSize"
        Me.txtZumenSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZumenSize.Size = New System.Drawing.Size(22, 19)
        Me.txtZumenSize.TabIndex = 33
        Me.txtZumenSize.Text = "A4"
        Me.txtZumenSize.Visible = False
        '
        'txtShisetuName
        '
        Me.txtShisetuName.AcceptsReturn = True
        Me.txtShisetuName.BackColor = System.Drawing.SystemColors.Window
        Me.txtShisetuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShisetuName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtShisetuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShisetuName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShisetuName.Location = New System.Drawing.Point(216, 10)
        Me.txtShisetuName.MaxLength = 20
        Me.txtShisetuName.Name = "txtShisetuName"
        Me.txtShisetuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShisetuName.Size = New System.Drawing.Size(158, 19)
        Me.txtShisetuName.TabIndex = 32
        Me.txtShisetuName.Text = "○○○○○○○○○橋"
        '
        'txtBaitaiName
        '
        Me.txtBaitaiName.AcceptsReturn = True
        Me.txtBaitaiName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBaitaiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBaitaiName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBaitaiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBaitaiName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBaitaiName.Location = New System.Drawing.Point(646, 52)
        Me.txtBaitaiName.MaxLength = 10
        Me.txtBaitaiName.Name = "txtBaitaiName"
        Me.txtBaitaiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBaitaiName.Size = New System.Drawing.Size(72, 19)
        Me.txtBaitaiName.TabIndex = 31
        Me.txtBaitaiName.Text = "NI04010200"
        '
        'txtFileName
        '
        Me.txtFileName.AcceptsReturn = True
        Me.txtFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFileName.Location = New System.Drawing.Point(562, 52)
        Me.txtFileName.MaxLength = 8
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileName.Size = New System.Drawing.Size(58, 19)
        Me.txtFileName.TabIndex = 30
        Me.txtFileName.Text = "NKRH2001"
        '
        'txtMakeDate
        '
        Me.txtMakeDate.AcceptsReturn = True
        Me.txtMakeDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtMakeDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMakeDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMakeDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMakeDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMakeDate.Location = New System.Drawing.Point(480, 52)
        Me.txtMakeDate.MaxLength = 6
        Me.txtMakeDate.Name = "txtMakeDate"
        Me.txtMakeDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMakeDate.Size = New System.Drawing.Size(48, 19)
        Me.txtMakeDate.TabIndex = 29
        Me.txtMakeDate.Text = "200603"
        '
        'txtZumenName
        '
        Me.txtZumenName.AcceptsReturn = True
        Me.txtZumenName.BackColor = System.Drawing.SystemColors.Window
        Me.txtZumenName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZumenName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtZumenName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZumenName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtZumenName.Location = New System.Drawing.Point(338, 52)
        Me.txtZumenName.MaxLength = 20
        Me.txtZumenName.Name = "txtZumenName"
        Me.txtZumenName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZumenName.Size = New System.Drawing.Size(140, 19)
        Me.txtZumenName.TabIndex = 28
        Me.txtZumenName.Text = "第１径間の状況写真"
        '
        'txtDispSort
        '
        Me.txtDispSort.AcceptsReturn = True
        Me.txtDispSort.BackColor = System.Drawing.SystemColors.Window
        Me.txtDispSort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDispSort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDispSort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDispSort.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDispSort.Location = New System.Drawing.Point(306, 52)
        Me.txtDispSort.MaxLength = 3
        Me.txtDispSort.Name = "txtDispSort"
        Me.txtDispSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDispSort.Size = New System.Drawing.Size(28, 19)
        Me.txtDispSort.TabIndex = 27
        Me.txtDispSort.Text = "010"
        Me.txtDispSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_FrameImage_0
        '
        Me._FrameImage_0.BackColor = System.Drawing.SystemColors.Control
        Me._FrameImage_0.Controls.Add(Me._ImgGazou_0)
        Me._FrameImage_0.Controls.Add(Me._txtComment_3)
        Me._FrameImage_0.Controls.Add(Me._txtComment_2)
        Me._FrameImage_0.Controls.Add(Me._txtComment_1)
        Me._FrameImage_0.Controls.Add(Me._txtComment_0)
        Me._FrameImage_0.Controls.Add(Me._ImgGazou_1)
        Me._FrameImage_0.Controls.Add(Me._ImgGazou_3)
        Me._FrameImage_0.Controls.Add(Me._ImgGazou_2)
        Me._FrameImage_0.Controls.Add(Me.ImgWork)
        Me._FrameImage_0.Controls.Add(Me.ImgWork2)
        Me._FrameImage_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImage.SetIndex(Me._FrameImage_0, CType(0, Short))
        Me._FrameImage_0.Location = New System.Drawing.Point(192, 78)
        Me._FrameImage_0.Name = "_FrameImage_0"
        Me._FrameImage_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FrameImage_0.Size = New System.Drawing.Size(527, 413)
        Me._FrameImage_0.TabIndex = 16
        Me._FrameImage_0.TabStop = False
        Me._FrameImage_0.Text = "図面・写真を配置"
        '
        '_ImgGazou_0
        '
        Me._ImgGazou_0.Controls.Add(Me._lblNotes_0)
        Me.ImgGazou.SetIndex(Me._ImgGazou_0, CType(0, Short))
        Me._ImgGazou_0.Location = New System.Drawing.Point(30, 38)
        Me._ImgGazou_0.Name = "_ImgGazou_0"
        Me._ImgGazou_0.OcxState = CType(resources.GetObject("_ImgGazou_0.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImgGazou_0.Size = New System.Drawing.Size(227, 170)
        Me._ImgGazou_0.TabIndex = 18
        '
        '_lblNotes_0
        '
        Me._lblNotes_0.BackColor = System.Drawing.Color.Transparent
        Me._lblNotes_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNotes_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotes.SetIndex(Me._lblNotes_0, CType(0, Short))
        Me._lblNotes_0.Location = New System.Drawing.Point(20, 60)
        Me._lblNotes_0.Name = "_lblNotes_0"
        Me._lblNotes_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNotes_0.Size = New System.Drawing.Size(160, 24)
        Me._lblNotes_0.TabIndex = 23
        Me._lblNotes_0.Text = "左画面の合成元の図面・写真をドラッグ＆ドロップして下さい。"
        '
        '_txtComment_3
        '
        Me._txtComment_3.AcceptsReturn = True
        Me._txtComment_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtComment_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtComment_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtComment_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtComment_3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComment.SetIndex(Me._txtComment_3, CType(3, Short))
        Me._txtComment_3.Location = New System.Drawing.Point(270, 388)
        Me._txtComment_3.MaxLength = 18
        Me._txtComment_3.Name = "_txtComment_3"
        Me._txtComment_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtComment_3.Size = New System.Drawing.Size(227, 18)
        Me._txtComment_3.TabIndex = 38
        '
        '_txtComment_2
        '
        Me._txtComment_2.AcceptsReturn = True
        Me._txtComment_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtComment_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtComment_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtComment_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtComment_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComment.SetIndex(Me._txtComment_2, CType(2, Short))
        Me._txtComment_2.Location = New System.Drawing.Point(30, 388)
        Me._txtComment_2.MaxLength = 18
        Me._txtComment_2.Name = "_txtComment_2"
        Me._txtComment_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtComment_2.Size = New System.Drawing.Size(227, 18)
        Me._txtComment_2.TabIndex = 37
        '
        '_txtComment_1
        '
        Me._txtComment_1.AcceptsReturn = True
        Me._txtComment_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtComment_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtComment_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtComment_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtComment_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComment.SetIndex(Me._txtComment_1, CType(1, Short))
        Me._txtComment_1.Location = New System.Drawing.Point(270, 16)
        Me._txtComment_1.MaxLength = 18
        Me._txtComment_1.Name = "_txtComment_1"
        Me._txtComment_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtComment_1.Size = New System.Drawing.Size(227, 18)
        Me._txtComment_1.TabIndex = 36
        '
        '_txtComment_0
        '
        Me._txtComment_0.AcceptsReturn = True
        Me._txtComment_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtComment_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtComment_0.Font = New System.Drawing.Font("ＭＳ 明朝", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtComment_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtComment_0.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComment.SetIndex(Me._txtComment_0, CType(0, Short))
        Me._txtComment_0.Location = New System.Drawing.Point(30, 16)
        Me._txtComment_0.MaxLength = 18
        Me._txtComment_0.Name = "_txtComment_0"
        Me._txtComment_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtComment_0.Size = New System.Drawing.Size(227, 18)
        Me._txtComment_0.TabIndex = 35
        '
        '_ImgGazou_1
        '
        Me._ImgGazou_1.Controls.Add(Me._lblNotes_1)
        Me.ImgGazou.SetIndex(Me._ImgGazou_1, CType(1, Short))
        Me._ImgGazou_1.Location = New System.Drawing.Point(270, 38)
        Me._ImgGazou_1.Name = "_ImgGazou_1"
        Me._ImgGazou_1.OcxState = CType(resources.GetObject("_ImgGazou_1.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImgGazou_1.Size = New System.Drawing.Size(227, 170)
        Me._ImgGazou_1.TabIndex = 17
        '
        '_lblNotes_1
        '
        Me._lblNotes_1.BackColor = System.Drawing.Color.Transparent
        Me._lblNotes_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNotes_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotes.SetIndex(Me._lblNotes_1, CType(1, Short))
        Me._lblNotes_1.Location = New System.Drawing.Point(20, 60)
        Me._lblNotes_1.Name = "_lblNotes_1"
        Me._lblNotes_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNotes_1.Size = New System.Drawing.Size(160, 24)
        Me._lblNotes_1.TabIndex = 24
        Me._lblNotes_1.Text = "左画面の合成元の図面・写真をドラッグ＆ドロップして下さい。"
        '
        '_ImgGazou_3
        '
        Me._ImgGazou_3.Controls.Add(Me._lblNotes_3)
        Me.ImgGazou.SetIndex(Me._ImgGazou_3, CType(3, Short))
        Me._ImgGazou_3.Location = New System.Drawing.Point(270, 216)
        Me._ImgGazou_3.Name = "_ImgGazou_3"
        Me._ImgGazou_3.OcxState = CType(resources.GetObject("_ImgGazou_3.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImgGazou_3.Size = New System.Drawing.Size(227, 170)
        Me._ImgGazou_3.TabIndex = 19
        '
        '_lblNotes_3
        '
        Me._lblNotes_3.BackColor = System.Drawing.Color.Transparent
        Me._lblNotes_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNotes_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotes.SetIndex(Me._lblNotes_3, CType(3, Short))
        Me._lblNotes_3.Location = New System.Drawing.Point(20, 60)
        Me._lblNotes_3.Name = "_lblNotes_3"
        Me._lblNotes_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNotes_3.Size = New System.Drawing.Size(160, 24)
        Me._lblNotes_3.TabIndex = 26
        Me._lblNotes_3.Text = "左画面の合成元の図面・写真をドラッグ＆ドロップして下さい。"
        '
        '_ImgGazou_2
        '
        Me._ImgGazou_2.Controls.Add(Me._lblNotes_2)
        Me.ImgGazou.SetIndex(Me._ImgGazou_2, CType(2, Short))
        Me._ImgGazou_2.Location = New System.Drawing.Point(30, 216)
        Me._ImgGazou_2.Name = "_ImgGazou_2"
        Me._ImgGazou_2.OcxState = CType(resources.GetObject("_ImgGazou_2.OcxState"), System.Windows.Forms.AxHost.State)
        Me._ImgGazou_2.Size = New System.Drawing.Size(227, 170)
        Me._ImgGazou_2.TabIndex = 20
        '
        '_lblNotes_2
        '
        Me._lblNotes_2.BackColor = System.Drawing.Color.Transparent
        Me._lblNotes_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNotes_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotes.SetIndex(Me._lblNotes_2, CType(2, Short))
        Me._lblNotes_2.Location = New System.Drawing.Point(20, 60)
        Me._lblNotes_2.Name = "_lblNotes_2"
        Me._lblNotes_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNotes_2.Size = New System.Drawing.Size(160, 24)
        Me._lblNotes_2.TabIndex = 25
        Me._lblNotes_2.Text = "左画面の合成元の図面・写真をドラッグ＆ドロップして下さい。"
        '
        'ImgWork
        '
        Me.ImgWork.Location = New System.Drawing.Point(498, 376)
        Me.ImgWork.Name = "ImgWork"
        Me.ImgWork.OcxState = CType(resources.GetObject("ImgWork.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImgWork.Size = New System.Drawing.Size(25, 33)
        Me.ImgWork.TabIndex = 40
        Me.ImgWork.Visible = False
        '
        'ImgWork2
        '
        Me.ImgWork2.Location = New System.Drawing.Point(504, 16)
        Me.ImgWork2.Name = "ImgWork2"
        Me.ImgWork2.OcxState = CType(resources.GetObject("ImgWork2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImgWork2.Size = New System.Drawing.Size(25, 33)
        Me.ImgWork2.TabIndex = 48
        Me.ImgWork2.Visible = False
        '
        'cmbPattern
        '
        Me.cmbPattern.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPattern.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPattern.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPattern.Location = New System.Drawing.Point(16, 84)
        Me.cmbPattern.Name = "cmbPattern"
        Me.cmbPattern.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPattern.Size = New System.Drawing.Size(167, 20)
        Me.cmbPattern.TabIndex = 14
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(552, 496)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(113, 23)
        Me.Command1.TabIndex = 13
        Me.Command1.Text = "戻る"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'pbRun
        '
        Me.pbRun.BackColor = System.Drawing.SystemColors.Control
        Me.pbRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbRun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbRun.Location = New System.Drawing.Point(272, 496)
        Me.pbRun.Name = "pbRun"
        Me.pbRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbRun.Size = New System.Drawing.Size(113, 23)
        Me.pbRun.TabIndex = 12
        Me.pbRun.Text = "登録"
        Me.pbRun.UseVisualStyleBackColor = False
        '
        'cmbZumen
        '
        Me.cmbZumen.BackColor = System.Drawing.SystemColors.Window
        Me.cmbZumen.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbZumen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZumen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbZumen.Items.AddRange(New Object() {"424　一般図", "435　現況写真"})
        Me.cmbZumen.Location = New System.Drawing.Point(192, 52)
        Me.cmbZumen.Name = "cmbZumen"
        Me.cmbZumen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbZumen.Size = New System.Drawing.Size(113, 20)
        Me.cmbZumen.TabIndex = 6
        '
        '_cmbDataKbn_0
        '
        Me._cmbDataKbn_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDataKbn_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDataKbn_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbDataKbn_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDataKbn.SetIndex(Me._cmbDataKbn_0, CType(0, Short))
        Me._cmbDataKbn_0.Items.AddRange(New Object() {"1　新設", "2　改良", "3　撤去"})
        Me._cmbDataKbn_0.Location = New System.Drawing.Point(410, 10)
        Me._cmbDataKbn_0.Name = "_cmbDataKbn_0"
        Me._cmbDataKbn_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDataKbn_0.Size = New System.Drawing.Size(68, 20)
        Me._cmbDataKbn_0.TabIndex = 5
        '
        'ImgImgThumb
        '
        Me.ImgImgThumb.Location = New System.Drawing.Point(22, 320)
        Me.ImgImgThumb.Name = "ImgImgThumb"
        Me.ImgImgThumb.OcxState = CType(resources.GetObject("ImgImgThumb.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImgImgThumb.Size = New System.Drawing.Size(153, 165)
        Me.ImgImgThumb.TabIndex = 1
        '
        'ImgOrgThumb
        '
        Me.ImgOrgThumb.Location = New System.Drawing.Point(24, 132)
        Me.ImgOrgThumb.Name = "ImgOrgThumb"
        Me.ImgOrgThumb.OcxState = CType(resources.GetObject("ImgOrgThumb.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImgOrgThumb.Size = New System.Drawing.Size(144, 162)
        Me.ImgOrgThumb.TabIndex = 0
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 116)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(165, 183)
        Me.Frame1.TabIndex = 21
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "合成元の画像　"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 304)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(165, 187)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "合成済のイメージ"
        '
        'lblZumenSize
        '
        Me.lblZumenSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblZumenSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZumenSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZumenSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZumenSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZumenSize.Location = New System.Drawing.Point(534, 52)
        Me.lblZumenSize.Name = "lblZumenSize"
        Me.lblZumenSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZumenSize.Size = New System.Drawing.Size(22, 20)
        Me.lblZumenSize.TabIndex = 46
        Me.lblZumenSize.Text = "A4"
        Me.lblZumenSize.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.Transparent
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(380, 20)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(27, 10)
        Me._Label2_1.TabIndex = 45
        Me._Label2_1.Text = "区分"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblKoushu
        '
        Me.lblKoushu.BackColor = System.Drawing.Color.Transparent
        Me.lblKoushu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKoushu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoushu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKoushu.Location = New System.Drawing.Point(18, 12)
        Me.lblKoushu.Name = "lblKoushu"
        Me.lblKoushu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKoushu.Size = New System.Drawing.Size(165, 16)
        Me.lblKoushu.TabIndex = 44
        Me.lblKoushu.Text = "自光式視線誘導"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(622, 56)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(6, 12)
        Me._Label1_1.TabIndex = 43
        Me._Label1_1.Text = "."
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(626, 56)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(20, 12)
        Me._Label1_0.TabIndex = 39
        Me._Label1_0.Text = "JPG"
        '
        '_Label2_17
        '
        Me._Label2_17.BackColor = System.Drawing.Color.Transparent
        Me._Label2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_17, CType(17, Short))
        Me._Label2_17.Location = New System.Drawing.Point(522, 38)
        Me._Label2_17.Name = "_Label2_17"
        Me._Label2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_17.Size = New System.Drawing.Size(51, 12)
        Me._Label2_17.TabIndex = 34
        Me._Label2_17.Text = "図面ｻｲｽﾞ"
        '
        '_Label2_16
        '
        Me._Label2_16.BackColor = System.Drawing.Color.Transparent
        Me._Label2_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_16, CType(16, Short))
        Me._Label2_16.Location = New System.Drawing.Point(26, 68)
        Me._Label2_16.Name = "_Label2_16"
        Me._Label2_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_16.Size = New System.Drawing.Size(185, 17)
        Me._Label2_16.TabIndex = 15
        Me._Label2_16.Text = "合成パターン（枚数）"
        '
        '_Label2_14
        '
        Me._Label2_14.BackColor = System.Drawing.Color.Transparent
        Me._Label2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_14, CType(14, Short))
        Me._Label2_14.Location = New System.Drawing.Point(650, 38)
        Me._Label2_14.Name = "_Label2_14"
        Me._Label2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_14.Size = New System.Drawing.Size(69, 12)
        Me._Label2_14.TabIndex = 11
        Me._Label2_14.Text = "図面媒体名称"
        '
        '_Label2_15
        '
        Me._Label2_15.BackColor = System.Drawing.Color.Transparent
        Me._Label2_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_15, CType(15, Short))
        Me._Label2_15.Location = New System.Drawing.Point(572, 38)
        Me._Label2_15.Name = "_Label2_15"
        Me._Label2_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_15.Size = New System.Drawing.Size(51, 12)
        Me._Label2_15.TabIndex = 10
        Me._Label2_15.Text = "ファイル名"
        '
        '_Label2_13
        '
        Me._Label2_13.BackColor = System.Drawing.Color.Transparent
        Me._Label2_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_13, CType(13, Short))
        Me._Label2_13.Location = New System.Drawing.Point(474, 38)
        Me._Label2_13.Name = "_Label2_13"
        Me._Label2_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_13.Size = New System.Drawing.Size(49, 12)
        Me._Label2_13.TabIndex = 9
        Me._Label2_13.Text = "作成年月"
        '
        '_Label2_12
        '
        Me._Label2_12.BackColor = System.Drawing.Color.Transparent
        Me._Label2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_12, CType(12, Short))
        Me._Label2_12.Location = New System.Drawing.Point(352, 38)
        Me._Label2_12.Name = "_Label2_12"
        Me._Label2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_12.Size = New System.Drawing.Size(65, 12)
        Me._Label2_12.TabIndex = 8
        Me._Label2_12.Text = "図面名称"
        '
        '_Label2_11
        '
        Me._Label2_11.BackColor = System.Drawing.Color.Transparent
        Me._Label2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_11, CType(11, Short))
        Me._Label2_11.Location = New System.Drawing.Point(292, 38)
        Me._Label2_11.Name = "_Label2_11"
        Me._Label2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_11.Size = New System.Drawing.Size(65, 12)
        Me._Label2_11.TabIndex = 7
        Me._Label2_11.Text = "表示出力順"
        '
        '_Label2_10
        '
        Me._Label2_10.BackColor = System.Drawing.Color.Transparent
        Me._Label2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_10, CType(10, Short))
        Me._Label2_10.Location = New System.Drawing.Point(192, 38)
        Me._Label2_10.Name = "_Label2_10"
        Me._Label2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_10.Size = New System.Drawing.Size(65, 12)
        Me._Label2_10.TabIndex = 4
        Me._Label2_10.Text = "図面種別"
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.Color.Transparent
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(380, 10)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(27, 8)
        Me._Label2_2.TabIndex = 3
        Me._Label2_2.Text = "ﾃﾞｰﾀ"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(192, 14)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(33, 17)
        Me._Label2_0.TabIndex = 2
        Me._Label2_0.Text = "名称"
        '
        'frmImageMount
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(732, 526)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.pdDlgDisp)
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.txtZumenSize)
        Me.Controls.Add(Me.txtShisetuName)
        Me.Controls.Add(Me.txtBaitaiName)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.txtMakeDate)
        Me.Controls.Add(Me.txtZumenName)
        Me.Controls.Add(Me.txtDispSort)
        Me.Controls.Add(Me._FrameImage_0)
        Me.Controls.Add(Me.cmbPattern)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.pbRun)
        Me.Controls.Add(Me.cmbZumen)
        Me.Controls.Add(Me._cmbDataKbn_0)
        Me.Controls.Add(Me.ImgImgThumb)
        Me.Controls.Add(Me.ImgOrgThumb)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.lblZumenSize)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me.lblKoushu)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Controls.Add(Me._Label2_17)
        Me.Controls.Add(Me._Label2_16)
        Me.Controls.Add(Me._Label2_14)
        Me.Controls.Add(Me._Label2_15)
        Me.Controls.Add(Me._Label2_13)
        Me.Controls.Add(Me._Label2_12)
        Me.Controls.Add(Me._Label2_11)
        Me.Controls.Add(Me._Label2_10)
        Me.Controls.Add(Me._Label2_2)
        Me.Controls.Add(Me._Label2_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmImageMount"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　（イメージの合成）"
        Me._FrameImage_0.ResumeLayout(False)
        Me._FrameImage_0.PerformLayout()
        CType(Me._ImgGazou_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ImgGazou_0.ResumeLayout(False)
        CType(Me._ImgGazou_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ImgGazou_1.ResumeLayout(False)
        CType(Me._ImgGazou_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ImgGazou_3.ResumeLayout(False)
        CType(Me._ImgGazou_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ImgGazou_2.ResumeLayout(False)
        CType(Me.ImgWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgWork2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgImgThumb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgOrgThumb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FrameImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgGazou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDataKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
