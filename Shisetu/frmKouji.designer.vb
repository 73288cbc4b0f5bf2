<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKouji
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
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
	Public WithEvents dcKyoyo As System.Windows.Forms.ComboBox
	Public WithEvents tbMonth As System.Windows.Forms.TextBox
	Public WithEvents tbYear As System.Windows.Forms.TextBox
	Public WithEvents _Lbl見出し_14 As System.Windows.Forms.Label
	Public WithEvents lblKyoyoMM As System.Windows.Forms.Label
	Public WithEvents _lblKyoyoYYYY_7 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_12 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_13 As System.Windows.Forms.Label
	Public WithEvents frKyoyo As System.Windows.Forms.GroupBox
	Public WithEvents tbHacyu As System.Windows.Forms.TextBox
	Public WithEvents tbKojiNo As System.Windows.Forms.TextBox
	Public WithEvents tbKojiYear As System.Windows.Forms.TextBox
	Public WithEvents tbHatyusha As System.Windows.Forms.TextBox
	Public WithEvents tbKojiName As System.Windows.Forms.TextBox
	Public WithEvents tbFromYear As System.Windows.Forms.TextBox
	Public WithEvents tbFromMonth As System.Windows.Forms.TextBox
	Public WithEvents tbFromDay As System.Windows.Forms.TextBox
	Public WithEvents tbToYear As System.Windows.Forms.TextBox
	Public WithEvents tbToMonth As System.Windows.Forms.TextBox
	Public WithEvents tbToDay As System.Windows.Forms.TextBox
	Public WithEvents _Lbl見出し_19 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_1 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_2 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_4 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_3 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_1 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_2 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_3 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_4 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_5 As System.Windows.Forms.Label
	Public WithEvents _Lbl工期_6 As System.Windows.Forms.Label
	Public WithEvents frKouji As System.Windows.Forms.GroupBox
	Public WithEvents tbKantokuin As System.Windows.Forms.TextBox
	Public WithEvents tbKanSyunin As System.Windows.Forms.TextBox
	Public WithEvents tbKanBusyo As System.Windows.Forms.TextBox
	Public WithEvents _Lbl見出し_18 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_17 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_16 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_15 As System.Windows.Forms.Label
	Public WithEvents frKantoku As System.Windows.Forms.GroupBox
	Public WithEvents tbKaisha As System.Windows.Forms.TextBox
	Public WithEvents tbSekininsha As System.Windows.Forms.TextBox
	Public WithEvents tbTelno As System.Windows.Forms.TextBox
	Public WithEvents tbUkeFax As System.Windows.Forms.TextBox
	Public WithEvents tbUkeMail As System.Windows.Forms.TextBox
	Public WithEvents tbUkeSyunin As System.Windows.Forms.TextBox
	Public WithEvents _Lbl見出し_9 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_7 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_6 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_5 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_10 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_11 As System.Windows.Forms.Label
	Public WithEvents _Lbl見出し_8 As System.Windows.Forms.Label
	Public WithEvents frUkeoi As System.Windows.Forms.GroupBox
	Public WithEvents cbhelp As System.Windows.Forms.Button
	Public WithEvents cbBack As System.Windows.Forms.Button
	Public WithEvents cbUpdate As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKouji))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frKyoyo = New System.Windows.Forms.GroupBox
        Me.dcKyoyo = New System.Windows.Forms.ComboBox
        Me.tbMonth = New System.Windows.Forms.TextBox
        Me.tbYear = New System.Windows.Forms.TextBox
        Me._Lbl見出し_14 = New System.Windows.Forms.Label
        Me.lblKyoyoMM = New System.Windows.Forms.Label
        Me._lblKyoyoYYYY_7 = New System.Windows.Forms.Label
        Me._Lbl見出し_12 = New System.Windows.Forms.Label
        Me._Lbl見出し_13 = New System.Windows.Forms.Label
        Me.frKouji = New System.Windows.Forms.GroupBox
        Me.tbHacyu = New System.Windows.Forms.TextBox
        Me.tbKojiNo = New System.Windows.Forms.TextBox
        Me.tbKojiYear = New System.Windows.Forms.TextBox
        Me.tbHatyusha = New System.Windows.Forms.TextBox
        Me.tbKojiName = New System.Windows.Forms.TextBox
        Me.tbFromYear = New System.Windows.Forms.TextBox
        Me.tbFromMonth = New System.Windows.Forms.TextBox
        Me.tbFromDay = New System.Windows.Forms.TextBox
        Me.tbToYear = New System.Windows.Forms.TextBox
        Me.tbToMonth = New System.Windows.Forms.TextBox
        Me.tbToDay = New System.Windows.Forms.TextBox
        Me._Lbl見出し_19 = New System.Windows.Forms.Label
        Me._Lbl見出し_0 = New System.Windows.Forms.Label
        Me._Lbl見出し_1 = New System.Windows.Forms.Label
        Me._Lbl見出し_2 = New System.Windows.Forms.Label
        Me._Lbl見出し_4 = New System.Windows.Forms.Label
        Me._Lbl見出し_3 = New System.Windows.Forms.Label
        Me._Lbl工期_0 = New System.Windows.Forms.Label
        Me._Lbl工期_1 = New System.Windows.Forms.Label
        Me._Lbl工期_2 = New System.Windows.Forms.Label
        Me._Lbl工期_3 = New System.Windows.Forms.Label
        Me._Lbl工期_4 = New System.Windows.Forms.Label
        Me._Lbl工期_5 = New System.Windows.Forms.Label
        Me._Lbl工期_6 = New System.Windows.Forms.Label
        Me.frKantoku = New System.Windows.Forms.GroupBox
        Me.tbKantokuin = New System.Windows.Forms.TextBox
        Me.tbKanSyunin = New System.Windows.Forms.TextBox
        Me.tbKanBusyo = New System.Windows.Forms.TextBox
        Me._Lbl見出し_18 = New System.Windows.Forms.Label
        Me._Lbl見出し_17 = New System.Windows.Forms.Label
        Me._Lbl見出し_16 = New System.Windows.Forms.Label
        Me._Lbl見出し_15 = New System.Windows.Forms.Label
        Me.frUkeoi = New System.Windows.Forms.GroupBox
        Me.tbKaisha = New System.Windows.Forms.TextBox
        Me.tbSekininsha = New System.Windows.Forms.TextBox
        Me.tbTelno = New System.Windows.Forms.TextBox
        Me.tbUkeFax = New System.Windows.Forms.TextBox
        Me.tbUkeMail = New System.Windows.Forms.TextBox
        Me.tbUkeSyunin = New System.Windows.Forms.TextBox
        Me._Lbl見出し_9 = New System.Windows.Forms.Label
        Me._Lbl見出し_7 = New System.Windows.Forms.Label
        Me._Lbl見出し_6 = New System.Windows.Forms.Label
        Me._Lbl見出し_5 = New System.Windows.Forms.Label
        Me._Lbl見出し_10 = New System.Windows.Forms.Label
        Me._Lbl見出し_11 = New System.Windows.Forms.Label
        Me._Lbl見出し_8 = New System.Windows.Forms.Label
        Me.cbhelp = New System.Windows.Forms.Button
        Me.cbBack = New System.Windows.Forms.Button
        Me.cbUpdate = New System.Windows.Forms.Button
        Me.frKyoyo.SuspendLayout()
        Me.frKouji.SuspendLayout()
        Me.frKantoku.SuspendLayout()
        Me.frUkeoi.SuspendLayout()
        Me.SuspendLayout()
        '
        'frKyoyo
        '
        Me.frKyoyo.BackColor = System.Drawing.SystemColors.Control
        Me.frKyoyo.Controls.Add(Me.dcKyoyo)
        Me.frKyoyo.Controls.Add(Me.tbMonth)
        Me.frKyoyo.Controls.Add(Me.tbYear)
        Me.frKyoyo.Controls.Add(Me._Lbl見出し_14)
        Me.frKyoyo.Controls.Add(Me.lblKyoyoMM)
        Me.frKyoyo.Controls.Add(Me._lblKyoyoYYYY_7)
        Me.frKyoyo.Controls.Add(Me._Lbl見出し_12)
        Me.frKyoyo.Controls.Add(Me._Lbl見出し_13)
        Me.frKyoyo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.frKyoyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frKyoyo.Location = New System.Drawing.Point(14, 416)
        Me.frKyoyo.Name = "frKyoyo"
        Me.frKyoyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frKyoyo.Size = New System.Drawing.Size(530, 78)
        Me.frKyoyo.TabIndex = 2
        Me.frKyoyo.TabStop = False
        Me.frKyoyo.Text = "供用未供用の別"
        '
        'dcKyoyo
        '
        Me.dcKyoyo.BackColor = System.Drawing.SystemColors.Window
        Me.dcKyoyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.dcKyoyo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dcKyoyo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dcKyoyo.Items.AddRange(New Object() {"供用", "未供用"})
        Me.dcKyoyo.Location = New System.Drawing.Point(126, 15)
        Me.dcKyoyo.Name = "dcKyoyo"
        Me.dcKyoyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dcKyoyo.Size = New System.Drawing.Size(76, 21)
        Me.dcKyoyo.TabIndex = 1
        '
        'tbMonth
        '
        Me.tbMonth.AcceptsReturn = True
        Me.tbMonth.BackColor = System.Drawing.SystemColors.Window
        Me.tbMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbMonth.Location = New System.Drawing.Point(212, 44)
        Me.tbMonth.MaxLength = 0
        Me.tbMonth.Name = "tbMonth"
        Me.tbMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbMonth.Size = New System.Drawing.Size(33, 20)
        Me.tbMonth.TabIndex = 6
        Me.tbMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbYear
        '
        Me.tbYear.AcceptsReturn = True
        Me.tbYear.BackColor = System.Drawing.SystemColors.Window
        Me.tbYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbYear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbYear.Location = New System.Drawing.Point(126, 44)
        Me.tbYear.MaxLength = 0
        Me.tbYear.Name = "tbYear"
        Me.tbYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbYear.Size = New System.Drawing.Size(61, 20)
        Me.tbYear.TabIndex = 4
        Me.tbYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Lbl見出し_14
        '
        Me._Lbl見出し_14.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_14.Location = New System.Drawing.Point(246, 15)
        Me._Lbl見出し_14.Name = "_Lbl見出し_14"
        Me._Lbl見出し_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_14.Size = New System.Drawing.Size(50, 17)
        Me._Lbl見出し_14.TabIndex = 2
        Me._Lbl見出し_14.Text = "供用月"
        Me._Lbl見出し_14.Visible = False
        '
        'lblKyoyoMM
        '
        Me.lblKyoyoMM.BackColor = System.Drawing.SystemColors.Control
        Me.lblKyoyoMM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKyoyoMM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKyoyoMM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKyoyoMM.Location = New System.Drawing.Point(251, 49)
        Me.lblKyoyoMM.Name = "lblKyoyoMM"
        Me.lblKyoyoMM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKyoyoMM.Size = New System.Drawing.Size(18, 17)
        Me.lblKyoyoMM.TabIndex = 7
        Me.lblKyoyoMM.Text = "月"
        '
        '_lblKyoyoYYYY_7
        '
        Me._lblKyoyoYYYY_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblKyoyoYYYY_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKyoyoYYYY_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKyoyoYYYY_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKyoyoYYYY_7.Location = New System.Drawing.Point(195, 48)
        Me._lblKyoyoYYYY_7.Name = "_lblKyoyoYYYY_7"
        Me._lblKyoyoYYYY_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKyoyoYYYY_7.Size = New System.Drawing.Size(18, 17)
        Me._lblKyoyoYYYY_7.TabIndex = 5
        Me._lblKyoyoYYYY_7.Text = "年"
        '
        '_Lbl見出し_12
        '
        Me._Lbl見出し_12.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_12.Location = New System.Drawing.Point(32, 19)
        Me._Lbl見出し_12.Name = "_Lbl見出し_12"
        Me._Lbl見出し_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_12.Size = New System.Drawing.Size(96, 17)
        Me._Lbl見出し_12.TabIndex = 0
        Me._Lbl見出し_12.Text = "供用/未供用"
        '
        '_Lbl見出し_13
        '
        Me._Lbl見出し_13.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_13.Location = New System.Drawing.Point(31, 48)
        Me._Lbl見出し_13.Name = "_Lbl見出し_13"
        Me._Lbl見出し_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_13.Size = New System.Drawing.Size(103, 17)
        Me._Lbl見出し_13.TabIndex = 3
        Me._Lbl見出し_13.Text = "供用予定（西暦）"
        '
        'frKouji
        '
        Me.frKouji.BackColor = System.Drawing.SystemColors.Control
        Me.frKouji.Controls.Add(Me.tbHacyu)
        Me.frKouji.Controls.Add(Me.tbKojiNo)
        Me.frKouji.Controls.Add(Me.tbKojiYear)
        Me.frKouji.Controls.Add(Me.tbHatyusha)
        Me.frKouji.Controls.Add(Me.tbKojiName)
        Me.frKouji.Controls.Add(Me.tbFromYear)
        Me.frKouji.Controls.Add(Me.tbFromMonth)
        Me.frKouji.Controls.Add(Me.tbFromDay)
        Me.frKouji.Controls.Add(Me.tbToYear)
        Me.frKouji.Controls.Add(Me.tbToMonth)
        Me.frKouji.Controls.Add(Me.tbToDay)
        Me.frKouji.Controls.Add(Me._Lbl見出し_19)
        Me.frKouji.Controls.Add(Me._Lbl見出し_0)
        Me.frKouji.Controls.Add(Me._Lbl見出し_1)
        Me.frKouji.Controls.Add(Me._Lbl見出し_2)
        Me.frKouji.Controls.Add(Me._Lbl見出し_4)
        Me.frKouji.Controls.Add(Me._Lbl見出し_3)
        Me.frKouji.Controls.Add(Me._Lbl工期_0)
        Me.frKouji.Controls.Add(Me._Lbl工期_1)
        Me.frKouji.Controls.Add(Me._Lbl工期_2)
        Me.frKouji.Controls.Add(Me._Lbl工期_3)
        Me.frKouji.Controls.Add(Me._Lbl工期_4)
        Me.frKouji.Controls.Add(Me._Lbl工期_5)
        Me.frKouji.Controls.Add(Me._Lbl工期_6)
        Me.frKouji.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.frKouji.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frKouji.Location = New System.Drawing.Point(14, 20)
        Me.frKouji.Name = "frKouji"
        Me.frKouji.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frKouji.Size = New System.Drawing.Size(530, 208)
        Me.frKouji.TabIndex = 0
        Me.frKouji.TabStop = False
        Me.frKouji.Text = "工事情報"
        '
        'tbHacyu
        '
        Me.tbHacyu.AcceptsReturn = True
        Me.tbHacyu.BackColor = System.Drawing.SystemColors.Window
        Me.tbHacyu.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbHacyu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbHacyu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbHacyu.Location = New System.Drawing.Point(126, 175)
        Me.tbHacyu.MaxLength = 0
        Me.tbHacyu.Name = "tbHacyu"
        Me.tbHacyu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbHacyu.Size = New System.Drawing.Size(379, 20)
        Me.tbHacyu.TabIndex = 23
        '
        'tbKojiNo
        '
        Me.tbKojiNo.AcceptsReturn = True
        Me.tbKojiNo.BackColor = System.Drawing.SystemColors.Window
        Me.tbKojiNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiNo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiNo.Location = New System.Drawing.Point(126, 47)
        Me.tbKojiNo.MaxLength = 16
        Me.tbKojiNo.Name = "tbKojiNo"
        Me.tbKojiNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiNo.Size = New System.Drawing.Size(121, 20)
        Me.tbKojiNo.TabIndex = 3
        '
        'tbKojiYear
        '
        Me.tbKojiYear.AcceptsReturn = True
        Me.tbKojiYear.BackColor = System.Drawing.SystemColors.Window
        Me.tbKojiYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiYear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiYear.Location = New System.Drawing.Point(126, 80)
        Me.tbKojiYear.MaxLength = 4
        Me.tbKojiYear.Name = "tbKojiYear"
        Me.tbKojiYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiYear.Size = New System.Drawing.Size(57, 20)
        Me.tbKojiYear.TabIndex = 5
        Me.tbKojiYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbHatyusha
        '
        Me.tbHatyusha.AcceptsReturn = True
        Me.tbHatyusha.BackColor = System.Drawing.SystemColors.Window
        Me.tbHatyusha.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbHatyusha.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbHatyusha.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbHatyusha.Location = New System.Drawing.Point(126, 143)
        Me.tbHatyusha.MaxLength = 0
        Me.tbHatyusha.Name = "tbHatyusha"
        Me.tbHatyusha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbHatyusha.Size = New System.Drawing.Size(177, 20)
        Me.tbHatyusha.TabIndex = 21
        '
        'tbKojiName
        '
        Me.tbKojiName.AcceptsReturn = True
        Me.tbKojiName.BackColor = System.Drawing.SystemColors.Window
        Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiName.Location = New System.Drawing.Point(126, 15)
        Me.tbKojiName.MaxLength = 0
        Me.tbKojiName.Name = "tbKojiName"
        Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiName.Size = New System.Drawing.Size(379, 20)
        Me.tbKojiName.TabIndex = 1
        '
        'tbFromYear
        '
        Me.tbFromYear.AcceptsReturn = True
        Me.tbFromYear.BackColor = System.Drawing.SystemColors.Window
        Me.tbFromYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbFromYear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbFromYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbFromYear.Location = New System.Drawing.Point(126, 111)
        Me.tbFromYear.MaxLength = 4
        Me.tbFromYear.Name = "tbFromYear"
        Me.tbFromYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbFromYear.Size = New System.Drawing.Size(57, 20)
        Me.tbFromYear.TabIndex = 8
        Me.tbFromYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbFromMonth
        '
        Me.tbFromMonth.AcceptsReturn = True
        Me.tbFromMonth.BackColor = System.Drawing.SystemColors.Window
        Me.tbFromMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbFromMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbFromMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbFromMonth.Location = New System.Drawing.Point(206, 111)
        Me.tbFromMonth.MaxLength = 2
        Me.tbFromMonth.Name = "tbFromMonth"
        Me.tbFromMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbFromMonth.Size = New System.Drawing.Size(33, 20)
        Me.tbFromMonth.TabIndex = 10
        Me.tbFromMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbFromDay
        '
        Me.tbFromDay.AcceptsReturn = True
        Me.tbFromDay.BackColor = System.Drawing.SystemColors.Window
        Me.tbFromDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbFromDay.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbFromDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbFromDay.Location = New System.Drawing.Point(263, 111)
        Me.tbFromDay.MaxLength = 2
        Me.tbFromDay.Name = "tbFromDay"
        Me.tbFromDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbFromDay.Size = New System.Drawing.Size(33, 20)
        Me.tbFromDay.TabIndex = 12
        Me.tbFromDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbToYear
        '
        Me.tbToYear.AcceptsReturn = True
        Me.tbToYear.BackColor = System.Drawing.SystemColors.Window
        Me.tbToYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbToYear.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbToYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbToYear.Location = New System.Drawing.Point(335, 111)
        Me.tbToYear.MaxLength = 4
        Me.tbToYear.Name = "tbToYear"
        Me.tbToYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbToYear.Size = New System.Drawing.Size(57, 20)
        Me.tbToYear.TabIndex = 14
        Me.tbToYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbToMonth
        '
        Me.tbToMonth.AcceptsReturn = True
        Me.tbToMonth.BackColor = System.Drawing.SystemColors.Window
        Me.tbToMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbToMonth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbToMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbToMonth.Location = New System.Drawing.Point(415, 111)
        Me.tbToMonth.MaxLength = 2
        Me.tbToMonth.Name = "tbToMonth"
        Me.tbToMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbToMonth.Size = New System.Drawing.Size(33, 20)
        Me.tbToMonth.TabIndex = 16
        Me.tbToMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbToDay
        '
        Me.tbToDay.AcceptsReturn = True
        Me.tbToDay.BackColor = System.Drawing.SystemColors.Window
        Me.tbToDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbToDay.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbToDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbToDay.Location = New System.Drawing.Point(472, 111)
        Me.tbToDay.MaxLength = 2
        Me.tbToDay.Name = "tbToDay"
        Me.tbToDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbToDay.Size = New System.Drawing.Size(33, 20)
        Me.tbToDay.TabIndex = 18
        Me.tbToDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Lbl見出し_19
        '
        Me._Lbl見出し_19.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_19.Location = New System.Drawing.Point(32, 179)
        Me._Lbl見出し_19.Name = "_Lbl見出し_19"
        Me._Lbl見出し_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_19.Size = New System.Drawing.Size(86, 17)
        Me._Lbl見出し_19.TabIndex = 22
        Me._Lbl見出し_19.Text = "発注担当課長"
        '
        '_Lbl見出し_0
        '
        Me._Lbl見出し_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_0.Location = New System.Drawing.Point(32, 19)
        Me._Lbl見出し_0.Name = "_Lbl見出し_0"
        Me._Lbl見出し_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_0.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_0.TabIndex = 0
        Me._Lbl見出し_0.Text = "工事件名"
        '
        '_Lbl見出し_1
        '
        Me._Lbl見出し_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_1.Location = New System.Drawing.Point(32, 51)
        Me._Lbl見出し_1.Name = "_Lbl見出し_1"
        Me._Lbl見出し_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_1.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_1.TabIndex = 2
        Me._Lbl見出し_1.Text = "工事番号"
        '
        '_Lbl見出し_2
        '
        Me._Lbl見出し_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_2.Location = New System.Drawing.Point(32, 83)
        Me._Lbl見出し_2.Name = "_Lbl見出し_2"
        Me._Lbl見出し_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_2.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_2.TabIndex = 4
        Me._Lbl見出し_2.Text = "工事年度"
        '
        '_Lbl見出し_4
        '
        Me._Lbl見出し_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_4.Location = New System.Drawing.Point(32, 147)
        Me._Lbl見出し_4.Name = "_Lbl見出し_4"
        Me._Lbl見出し_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_4.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_4.TabIndex = 20
        Me._Lbl見出し_4.Text = "発注者"
        '
        '_Lbl見出し_3
        '
        Me._Lbl見出し_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_3.Location = New System.Drawing.Point(194, 83)
        Me._Lbl見出し_3.Name = "_Lbl見出し_3"
        Me._Lbl見出し_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_3.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_3.TabIndex = 6
        Me._Lbl見出し_3.Text = "年度（西暦）"
        '
        '_Lbl工期_0
        '
        Me._Lbl工期_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_0.Location = New System.Drawing.Point(32, 115)
        Me._Lbl工期_0.Name = "_Lbl工期_0"
        Me._Lbl工期_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_0.Size = New System.Drawing.Size(107, 17)
        Me._Lbl工期_0.TabIndex = 7
        Me._Lbl工期_0.Text = "工期（西暦）"
        '
        '_Lbl工期_1
        '
        Me._Lbl工期_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_1.Location = New System.Drawing.Point(188, 115)
        Me._Lbl工期_1.Name = "_Lbl工期_1"
        Me._Lbl工期_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_1.Size = New System.Drawing.Size(18, 17)
        Me._Lbl工期_1.TabIndex = 9
        Me._Lbl工期_1.Text = "年"
        '
        '_Lbl工期_2
        '
        Me._Lbl工期_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_2.Location = New System.Drawing.Point(243, 115)
        Me._Lbl工期_2.Name = "_Lbl工期_2"
        Me._Lbl工期_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_2.Size = New System.Drawing.Size(18, 17)
        Me._Lbl工期_2.TabIndex = 11
        Me._Lbl工期_2.Text = "月"
        '
        '_Lbl工期_3
        '
        Me._Lbl工期_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_3.Location = New System.Drawing.Point(299, 115)
        Me._Lbl工期_3.Name = "_Lbl工期_3"
        Me._Lbl工期_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_3.Size = New System.Drawing.Size(36, 17)
        Me._Lbl工期_3.TabIndex = 13
        Me._Lbl工期_3.Text = "日 ～"
        '
        '_Lbl工期_4
        '
        Me._Lbl工期_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_4.Location = New System.Drawing.Point(397, 115)
        Me._Lbl工期_4.Name = "_Lbl工期_4"
        Me._Lbl工期_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_4.Size = New System.Drawing.Size(18, 17)
        Me._Lbl工期_4.TabIndex = 15
        Me._Lbl工期_4.Text = "年"
        '
        '_Lbl工期_5
        '
        Me._Lbl工期_5.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_5.Location = New System.Drawing.Point(452, 115)
        Me._Lbl工期_5.Name = "_Lbl工期_5"
        Me._Lbl工期_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_5.Size = New System.Drawing.Size(18, 17)
        Me._Lbl工期_5.TabIndex = 17
        Me._Lbl工期_5.Text = "月"
        '
        '_Lbl工期_6
        '
        Me._Lbl工期_6.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl工期_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl工期_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl工期_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl工期_6.Location = New System.Drawing.Point(508, 115)
        Me._Lbl工期_6.Name = "_Lbl工期_6"
        Me._Lbl工期_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl工期_6.Size = New System.Drawing.Size(18, 17)
        Me._Lbl工期_6.TabIndex = 19
        Me._Lbl工期_6.Text = "日"
        '
        'frKantoku
        '
        Me.frKantoku.BackColor = System.Drawing.SystemColors.Control
        Me.frKantoku.Controls.Add(Me.tbKantokuin)
        Me.frKantoku.Controls.Add(Me.tbKanSyunin)
        Me.frKantoku.Controls.Add(Me.tbKanBusyo)
        Me.frKantoku.Controls.Add(Me._Lbl見出し_18)
        Me.frKantoku.Controls.Add(Me._Lbl見出し_17)
        Me.frKantoku.Controls.Add(Me._Lbl見出し_16)
        Me.frKantoku.Controls.Add(Me._Lbl見出し_15)
        Me.frKantoku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.frKantoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frKantoku.Location = New System.Drawing.Point(14, 499)
        Me.frKantoku.Name = "frKantoku"
        Me.frKantoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frKantoku.Size = New System.Drawing.Size(530, 114)
        Me.frKantoku.TabIndex = 3
        Me.frKantoku.TabStop = False
        Me.frKantoku.Text = "監督職員"
        '
        'tbKantokuin
        '
        Me.tbKantokuin.AcceptsReturn = True
        Me.tbKantokuin.BackColor = System.Drawing.SystemColors.Window
        Me.tbKantokuin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKantokuin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKantokuin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKantokuin.Location = New System.Drawing.Point(126, 79)
        Me.tbKantokuin.MaxLength = 0
        Me.tbKantokuin.Name = "tbKantokuin"
        Me.tbKantokuin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKantokuin.Size = New System.Drawing.Size(379, 20)
        Me.tbKantokuin.TabIndex = 6
        '
        'tbKanSyunin
        '
        Me.tbKanSyunin.AcceptsReturn = True
        Me.tbKanSyunin.BackColor = System.Drawing.SystemColors.Window
        Me.tbKanSyunin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKanSyunin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKanSyunin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKanSyunin.Location = New System.Drawing.Point(126, 48)
        Me.tbKanSyunin.MaxLength = 0
        Me.tbKanSyunin.Name = "tbKanSyunin"
        Me.tbKanSyunin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKanSyunin.Size = New System.Drawing.Size(379, 20)
        Me.tbKanSyunin.TabIndex = 4
        '
        'tbKanBusyo
        '
        Me.tbKanBusyo.AcceptsReturn = True
        Me.tbKanBusyo.BackColor = System.Drawing.SystemColors.Window
        Me.tbKanBusyo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKanBusyo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKanBusyo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKanBusyo.Location = New System.Drawing.Point(126, 15)
        Me.tbKanBusyo.MaxLength = 0
        Me.tbKanBusyo.Name = "tbKanBusyo"
        Me.tbKanBusyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKanBusyo.Size = New System.Drawing.Size(379, 20)
        Me.tbKanBusyo.TabIndex = 2
        '
        '_Lbl見出し_18
        '
        Me._Lbl見出し_18.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_18.Location = New System.Drawing.Point(32, 83)
        Me._Lbl見出し_18.Name = "_Lbl見出し_18"
        Me._Lbl見出し_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_18.Size = New System.Drawing.Size(72, 17)
        Me._Lbl見出し_18.TabIndex = 5
        Me._Lbl見出し_18.Text = "監督員"
        '
        '_Lbl見出し_17
        '
        Me._Lbl見出し_17.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_17.Location = New System.Drawing.Point(32, 52)
        Me._Lbl見出し_17.Name = "_Lbl見出し_17"
        Me._Lbl見出し_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_17.Size = New System.Drawing.Size(73, 17)
        Me._Lbl見出し_17.TabIndex = 3
        Me._Lbl見出し_17.Text = "主任監督員"
        '
        '_Lbl見出し_16
        '
        Me._Lbl見出し_16.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_16.Location = New System.Drawing.Point(32, 20)
        Me._Lbl見出し_16.Name = "_Lbl見出し_16"
        Me._Lbl見出し_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_16.Size = New System.Drawing.Size(63, 17)
        Me._Lbl見出し_16.TabIndex = 1
        Me._Lbl見出し_16.Text = "監督部署"
        '
        '_Lbl見出し_15
        '
        Me._Lbl見出し_15.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_15.Location = New System.Drawing.Point(57, 9)
        Me._Lbl見出し_15.Name = "_Lbl見出し_15"
        Me._Lbl見出し_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_15.Size = New System.Drawing.Size(59, 17)
        Me._Lbl見出し_15.TabIndex = 0
        Me._Lbl見出し_15.Text = "監督職員"
        Me._Lbl見出し_15.Visible = False
        '
        'frUkeoi
        '
        Me.frUkeoi.BackColor = System.Drawing.SystemColors.Control
        Me.frUkeoi.Controls.Add(Me.tbKaisha)
        Me.frUkeoi.Controls.Add(Me.tbSekininsha)
        Me.frUkeoi.Controls.Add(Me.tbTelno)
        Me.frUkeoi.Controls.Add(Me.tbUkeFax)
        Me.frUkeoi.Controls.Add(Me.tbUkeMail)
        Me.frUkeoi.Controls.Add(Me.tbUkeSyunin)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_9)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_7)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_6)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_5)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_10)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_11)
        Me.frUkeoi.Controls.Add(Me._Lbl見出し_8)
        Me.frUkeoi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.frUkeoi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frUkeoi.Location = New System.Drawing.Point(14, 233)
        Me.frUkeoi.Name = "frUkeoi"
        Me.frUkeoi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frUkeoi.Size = New System.Drawing.Size(530, 178)
        Me.frUkeoi.TabIndex = 1
        Me.frUkeoi.TabStop = False
        Me.frUkeoi.Text = "請負者"
        '
        'tbKaisha
        '
        Me.tbKaisha.AcceptsReturn = True
        Me.tbKaisha.BackColor = System.Drawing.SystemColors.Window
        Me.tbKaisha.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKaisha.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKaisha.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKaisha.Location = New System.Drawing.Point(126, 14)
        Me.tbKaisha.MaxLength = 0
        Me.tbKaisha.Name = "tbKaisha"
        Me.tbKaisha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKaisha.Size = New System.Drawing.Size(193, 20)
        Me.tbKaisha.TabIndex = 2
        '
        'tbSekininsha
        '
        Me.tbSekininsha.AcceptsReturn = True
        Me.tbSekininsha.BackColor = System.Drawing.SystemColors.Window
        Me.tbSekininsha.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbSekininsha.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbSekininsha.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbSekininsha.Location = New System.Drawing.Point(126, 46)
        Me.tbSekininsha.MaxLength = 0
        Me.tbSekininsha.Name = "tbSekininsha"
        Me.tbSekininsha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbSekininsha.Size = New System.Drawing.Size(177, 20)
        Me.tbSekininsha.TabIndex = 4
        '
        'tbTelno
        '
        Me.tbTelno.AcceptsReturn = True
        Me.tbTelno.BackColor = System.Drawing.SystemColors.Window
        Me.tbTelno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbTelno.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbTelno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbTelno.Location = New System.Drawing.Point(126, 110)
        Me.tbTelno.MaxLength = 0
        Me.tbTelno.Name = "tbTelno"
        Me.tbTelno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbTelno.Size = New System.Drawing.Size(137, 20)
        Me.tbTelno.TabIndex = 8
        '
        'tbUkeFax
        '
        Me.tbUkeFax.AcceptsReturn = True
        Me.tbUkeFax.BackColor = System.Drawing.SystemColors.Window
        Me.tbUkeFax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbUkeFax.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUkeFax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbUkeFax.Location = New System.Drawing.Point(370, 110)
        Me.tbUkeFax.MaxLength = 0
        Me.tbUkeFax.Name = "tbUkeFax"
        Me.tbUkeFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbUkeFax.Size = New System.Drawing.Size(137, 20)
        Me.tbUkeFax.TabIndex = 10
        '
        'tbUkeMail
        '
        Me.tbUkeMail.AcceptsReturn = True
        Me.tbUkeMail.BackColor = System.Drawing.SystemColors.Window
        Me.tbUkeMail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbUkeMail.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUkeMail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbUkeMail.Location = New System.Drawing.Point(126, 142)
        Me.tbUkeMail.MaxLength = 0
        Me.tbUkeMail.Name = "tbUkeMail"
        Me.tbUkeMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbUkeMail.Size = New System.Drawing.Size(262, 20)
        Me.tbUkeMail.TabIndex = 12
        '
        'tbUkeSyunin
        '
        Me.tbUkeSyunin.AcceptsReturn = True
        Me.tbUkeSyunin.BackColor = System.Drawing.SystemColors.Window
        Me.tbUkeSyunin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbUkeSyunin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUkeSyunin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbUkeSyunin.Location = New System.Drawing.Point(126, 78)
        Me.tbUkeSyunin.MaxLength = 0
        Me.tbUkeSyunin.Name = "tbUkeSyunin"
        Me.tbUkeSyunin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbUkeSyunin.Size = New System.Drawing.Size(379, 20)
        Me.tbUkeSyunin.TabIndex = 6
        '
        '_Lbl見出し_9
        '
        Me._Lbl見出し_9.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_9.Location = New System.Drawing.Point(32, 114)
        Me._Lbl見出し_9.Name = "_Lbl見出し_9"
        Me._Lbl見出し_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_9.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_9.TabIndex = 7
        Me._Lbl見出し_9.Text = "電話番号"
        '
        '_Lbl見出し_7
        '
        Me._Lbl見出し_7.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_7.Location = New System.Drawing.Point(32, 50)
        Me._Lbl見出し_7.Name = "_Lbl見出し_7"
        Me._Lbl見出し_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_7.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_7.TabIndex = 3
        Me._Lbl見出し_7.Text = "現場代理人"
        '
        '_Lbl見出し_6
        '
        Me._Lbl見出し_6.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_6.Location = New System.Drawing.Point(32, 18)
        Me._Lbl見出し_6.Name = "_Lbl見出し_6"
        Me._Lbl見出し_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_6.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_6.TabIndex = 1
        Me._Lbl見出し_6.Text = "会社名"
        '
        '_Lbl見出し_5
        '
        Me._Lbl見出し_5.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_5.Location = New System.Drawing.Point(47, 6)
        Me._Lbl見出し_5.Name = "_Lbl見出し_5"
        Me._Lbl見出し_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_5.Size = New System.Drawing.Size(81, 17)
        Me._Lbl見出し_5.TabIndex = 0
        Me._Lbl見出し_5.Text = "請負者"
        Me._Lbl見出し_5.Visible = False
        '
        '_Lbl見出し_10
        '
        Me._Lbl見出し_10.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_10.Location = New System.Drawing.Point(307, 114)
        Me._Lbl見出し_10.Name = "_Lbl見出し_10"
        Me._Lbl見出し_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_10.Size = New System.Drawing.Size(65, 17)
        Me._Lbl見出し_10.TabIndex = 9
        Me._Lbl見出し_10.Text = "ＦＡＸ番号"
        '
        '_Lbl見出し_11
        '
        Me._Lbl見出し_11.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_11.Location = New System.Drawing.Point(32, 145)
        Me._Lbl見出し_11.Name = "_Lbl見出し_11"
        Me._Lbl見出し_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_11.Size = New System.Drawing.Size(51, 17)
        Me._Lbl見出し_11.TabIndex = 11
        Me._Lbl見出し_11.Text = "Ｅ－Ｍａｉｌ"
        '
        '_Lbl見出し_8
        '
        Me._Lbl見出し_8.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl見出し_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl見出し_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbl見出し_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl見出し_8.Location = New System.Drawing.Point(32, 82)
        Me._Lbl見出し_8.Name = "_Lbl見出し_8"
        Me._Lbl見出し_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl見出し_8.Size = New System.Drawing.Size(74, 17)
        Me._Lbl見出し_8.TabIndex = 5
        Me._Lbl見出し_8.Text = "主任技術者"
        '
        'cbhelp
        '
        Me.cbhelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbhelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbhelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbhelp.Image = CType(resources.GetObject("cbhelp.Image"), System.Drawing.Image)
        Me.cbhelp.Location = New System.Drawing.Point(522, 0)
        Me.cbhelp.Name = "cbhelp"
        Me.cbhelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbhelp.Size = New System.Drawing.Size(31, 20)
        Me.cbhelp.TabIndex = 6
        Me.cbhelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbhelp.UseVisualStyleBackColor = False
        '
        'cbBack
        '
        Me.cbBack.BackColor = System.Drawing.SystemColors.Control
        Me.cbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbBack.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbBack.Location = New System.Drawing.Point(313, 623)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBack.Size = New System.Drawing.Size(113, 33)
        Me.cbBack.TabIndex = 5
        Me.cbBack.Text = "戻る"
        Me.cbBack.UseVisualStyleBackColor = False
        '
        'cbUpdate
        '
        Me.cbUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.cbUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUpdate.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbUpdate.Location = New System.Drawing.Point(121, 623)
        Me.cbUpdate.Name = "cbUpdate"
        Me.cbUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbUpdate.Size = New System.Drawing.Size(113, 33)
        Me.cbUpdate.TabIndex = 4
        Me.cbUpdate.Text = "登録"
        Me.cbUpdate.UseVisualStyleBackColor = False
        '
        'frmKouji
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(558, 674)
        Me.Controls.Add(Me.frKyoyo)
        Me.Controls.Add(Me.frKouji)
        Me.Controls.Add(Me.frKantoku)
        Me.Controls.Add(Me.frUkeoi)
        Me.Controls.Add(Me.cbhelp)
        Me.Controls.Add(Me.cbBack)
        Me.Controls.Add(Me.cbUpdate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(87, 104)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKouji"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "【1001】　道路施設基本データ作成システム　（工事情報追加・修正）"
        Me.frKyoyo.ResumeLayout(False)
        Me.frKyoyo.PerformLayout()
        Me.frKouji.ResumeLayout(False)
        Me.frKouji.PerformLayout()
        Me.frKantoku.ResumeLayout(False)
        Me.frKantoku.PerformLayout()
        Me.frUkeoi.ResumeLayout(False)
        Me.frUkeoi.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
