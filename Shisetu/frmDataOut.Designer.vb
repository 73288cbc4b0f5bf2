Partial Class frmDataOut
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _opKojiKind_1 As System.Windows.Forms.RadioButton
	Public WithEvents _opKojiKind_2 As System.Windows.Forms.RadioButton
	Public WithEvents _opKojiKind_3 As System.Windows.Forms.RadioButton
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents opOutMode2 As System.Windows.Forms.RadioButton
	Public WithEvents opOutMode1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _optMedia_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optMedia_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents pbImage As System.Windows.Forms.Button
	Public WithEvents pbInfo As System.Windows.Forms.Button
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents tbFName As System.Windows.Forms.TextBox
	Public WithEvents filWrite As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents dirWrite As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents drvWrite As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents pbBack As System.Windows.Forms.Button
	Public WithEvents pbWrite As System.Windows.Forms.Button
	Public WithEvents _opDtd_0 As System.Windows.Forms.RadioButton
	Public WithEvents _opDtd_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataOut))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._opKojiKind_1 = New System.Windows.Forms.RadioButton
        Me._opKojiKind_2 = New System.Windows.Forms.RadioButton
        Me._opKojiKind_3 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.opOutMode2 = New System.Windows.Forms.RadioButton
        Me.opOutMode1 = New System.Windows.Forms.RadioButton
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._optMedia_0 = New System.Windows.Forms.RadioButton
        Me._optMedia_1 = New System.Windows.Forms.RadioButton
        Me.cbHelp = New System.Windows.Forms.Button
        Me.pbImage = New System.Windows.Forms.Button
        Me.pbInfo = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.tbFName = New System.Windows.Forms.TextBox
        Me.filWrite = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.dirWrite = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.drvWrite = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.pbBack = New System.Windows.Forms.Button
        Me.pbWrite = New System.Windows.Forms.Button
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._opDtd_0 = New System.Windows.Forms.RadioButton
        Me._opDtd_1 = New System.Windows.Forms.RadioButton
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._opKojiKind_1)
        Me.Frame3.Controls.Add(Me._opKojiKind_2)
        Me.Frame3.Controls.Add(Me._opKojiKind_3)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(24, 96)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(489, 38)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "工事種類の選択"
        '
        '_opKojiKind_1
        '
        Me._opKojiKind_1.BackColor = System.Drawing.SystemColors.Control
        Me._opKojiKind_1.Checked = True
        Me._opKojiKind_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._opKojiKind_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opKojiKind_1.Location = New System.Drawing.Point(28, 16)
        Me._opKojiKind_1.Name = "_opKojiKind_1"
        Me._opKojiKind_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opKojiKind_1.Size = New System.Drawing.Size(126, 18)
        Me._opKojiKind_1.TabIndex = 15
        Me._opKojiKind_1.TabStop = True
        Me._opKojiKind_1.Text = "一般土木工事"
        Me._opKojiKind_1.UseVisualStyleBackColor = False
        '
        '_opKojiKind_2
        '
        Me._opKojiKind_2.BackColor = System.Drawing.SystemColors.Control
        Me._opKojiKind_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._opKojiKind_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opKojiKind_2.Location = New System.Drawing.Point(170, 16)
        Me._opKojiKind_2.Name = "_opKojiKind_2"
        Me._opKojiKind_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opKojiKind_2.Size = New System.Drawing.Size(126, 19)
        Me._opKojiKind_2.TabIndex = 14
        Me._opKojiKind_2.TabStop = True
        Me._opKojiKind_2.Text = "電気通信設備工事"
        Me._opKojiKind_2.UseVisualStyleBackColor = False
        '
        '_opKojiKind_3
        '
        Me._opKojiKind_3.BackColor = System.Drawing.SystemColors.Control
        Me._opKojiKind_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._opKojiKind_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opKojiKind_3.Location = New System.Drawing.Point(332, 16)
        Me._opKojiKind_3.Name = "_opKojiKind_3"
        Me._opKojiKind_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opKojiKind_3.Size = New System.Drawing.Size(126, 19)
        Me._opKojiKind_3.TabIndex = 13
        Me._opKojiKind_3.TabStop = True
        Me._opKojiKind_3.Text = "機械設備工事"
        Me._opKojiKind_3.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.opOutMode2)
        Me.Frame2.Controls.Add(Me.opOutMode1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(24, 83)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(489, 38)
        Me.Frame2.TabIndex = 20
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "出力方法の選択"
        Me.Frame2.Visible = False
        '
        'opOutMode2
        '
        Me.opOutMode2.BackColor = System.Drawing.SystemColors.Control
        Me.opOutMode2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opOutMode2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opOutMode2.Location = New System.Drawing.Point(226, 16)
        Me.opOutMode2.Name = "opOutMode2"
        Me.opOutMode2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opOutMode2.Size = New System.Drawing.Size(167, 19)
        Me.opOutMode2.TabIndex = 22
        Me.opOutMode2.TabStop = True
        Me.opOutMode2.Text = "事前審査用出力"
        Me.opOutMode2.UseVisualStyleBackColor = False
        '
        'opOutMode1
        '
        Me.opOutMode1.BackColor = System.Drawing.SystemColors.Control
        Me.opOutMode1.Checked = True
        Me.opOutMode1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opOutMode1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opOutMode1.Location = New System.Drawing.Point(28, 16)
        Me.opOutMode1.Name = "opOutMode1"
        Me.opOutMode1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opOutMode1.Size = New System.Drawing.Size(158, 18)
        Me.opOutMode1.TabIndex = 21
        Me.opOutMode1.TabStop = True
        Me.opOutMode1.Text = "電子納品用出力"
        Me.opOutMode1.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._optMedia_0)
        Me.Frame5.Controls.Add(Me._optMedia_1)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(24, 148)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(489, 38)
        Me.Frame5.TabIndex = 16
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "出力メディア"
        '
        '_optMedia_0
        '
        Me._optMedia_0.BackColor = System.Drawing.SystemColors.Control
        Me._optMedia_0.Checked = True
        Me._optMedia_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMedia_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optMedia_0.Location = New System.Drawing.Point(28, 14)
        Me._optMedia_0.Name = "_optMedia_0"
        Me._optMedia_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMedia_0.Size = New System.Drawing.Size(121, 17)
        Me._optMedia_0.TabIndex = 18
        Me._optMedia_0.TabStop = True
        Me._optMedia_0.Text = "CD-R(700MB)"
        Me._optMedia_0.UseVisualStyleBackColor = False
        '
        '_optMedia_1
        '
        Me._optMedia_1.BackColor = System.Drawing.SystemColors.Control
        Me._optMedia_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMedia_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optMedia_1.Location = New System.Drawing.Point(226, 14)
        Me._optMedia_1.Name = "_optMedia_1"
        Me._optMedia_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMedia_1.Size = New System.Drawing.Size(121, 17)
        Me._optMedia_1.TabIndex = 17
        Me._optMedia_1.TabStop = True
        Me._optMedia_1.Text = "DVD-R(4.7GB)"
        Me._optMedia_1.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(483, 6)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 11
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'pbImage
        '
        Me.pbImage.BackColor = System.Drawing.SystemColors.Control
        Me.pbImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbImage.Location = New System.Drawing.Point(28, 238)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbImage.Size = New System.Drawing.Size(484, 27)
        Me.pbImage.TabIndex = 10
        Me.pbImage.Text = "道路施設図面・写真情報入力"
        Me.pbImage.UseVisualStyleBackColor = False
        '
        'pbInfo
        '
        Me.pbInfo.BackColor = System.Drawing.SystemColors.Control
        Me.pbInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbInfo.Location = New System.Drawing.Point(28, 201)
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbInfo.Size = New System.Drawing.Size(484, 27)
        Me.pbInfo.TabIndex = 9
        Me.pbInfo.Text = "道路施設工事情報 修正"
        Me.pbInfo.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Option2)
        Me.Frame1.Controls.Add(Me.Option1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(49, 74)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(489, 42)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "出力仕様の指定"
        Me.Frame1.Visible = False
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(204, 15)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(167, 19)
        Me.Option2.TabIndex = 8
        Me.Option2.TabStop = True
        Me.Option2.Text = "保全仕様"
        Me.Option2.UseVisualStyleBackColor = False
        Me.Option2.Visible = False
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Checked = True
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(28, 16)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(158, 18)
        Me.Option1.TabIndex = 7
        Me.Option1.TabStop = True
        Me.Option1.Text = "電子納品仕様"
        Me.Option1.UseVisualStyleBackColor = False
        Me.Option1.Visible = False
        '
        'tbFName
        '
        Me.tbFName.AcceptsReturn = True
        Me.tbFName.BackColor = System.Drawing.SystemColors.Window
        Me.tbFName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbFName.Enabled = False
        Me.tbFName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbFName.Location = New System.Drawing.Point(331, 278)
        Me.tbFName.MaxLength = 0
        Me.tbFName.Name = "tbFName"
        Me.tbFName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbFName.Size = New System.Drawing.Size(180, 19)
        Me.tbFName.TabIndex = 5
        Me.tbFName.Text = "*.*"
        '
        'filWrite
        '
        Me.filWrite.BackColor = System.Drawing.SystemColors.Window
        Me.filWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.filWrite.Enabled = False
        Me.filWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filWrite.FormattingEnabled = True
        Me.filWrite.Location = New System.Drawing.Point(331, 306)
        Me.filWrite.Name = "filWrite"
        Me.filWrite.Pattern = "*.*"
        Me.filWrite.Size = New System.Drawing.Size(180, 172)
        Me.filWrite.TabIndex = 4
        '
        'dirWrite
        '
        Me.dirWrite.BackColor = System.Drawing.SystemColors.Window
        Me.dirWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.dirWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dirWrite.FormattingEnabled = True
        Me.dirWrite.IntegralHeight = False
        Me.dirWrite.Location = New System.Drawing.Point(28, 306)
        Me.dirWrite.Name = "dirWrite"
        Me.dirWrite.Size = New System.Drawing.Size(298, 174)
        Me.dirWrite.TabIndex = 3
        '
        'drvWrite
        '
        Me.drvWrite.BackColor = System.Drawing.SystemColors.Window
        Me.drvWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.drvWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drvWrite.FormattingEnabled = True
        Me.drvWrite.Location = New System.Drawing.Point(28, 278)
        Me.drvWrite.Name = "drvWrite"
        Me.drvWrite.Size = New System.Drawing.Size(298, 20)
        Me.drvWrite.TabIndex = 2
        '
        'pbBack
        '
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Location = New System.Drawing.Point(328, 498)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.Size = New System.Drawing.Size(113, 33)
        Me.pbBack.TabIndex = 1
        Me.pbBack.Text = "戻る"
        Me.pbBack.UseVisualStyleBackColor = False
        '
        'pbWrite
        '
        Me.pbWrite.BackColor = System.Drawing.SystemColors.Control
        Me.pbWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbWrite.Enabled = False
        Me.pbWrite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbWrite.Location = New System.Drawing.Point(76, 498)
        Me.pbWrite.Name = "pbWrite"
        Me.pbWrite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbWrite.Size = New System.Drawing.Size(113, 33)
        Me.pbWrite.TabIndex = 0
        Me.pbWrite.Text = "出力実行"
        Me.pbWrite.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._opDtd_0)
        Me.Frame4.Controls.Add(Me._opDtd_1)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(24, 37)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(488, 38)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "契約締結時期の選択"
        '
        '_opDtd_0
        '
        Me._opDtd_0.BackColor = System.Drawing.SystemColors.Control
        Me._opDtd_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._opDtd_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opDtd_0.Location = New System.Drawing.Point(16, 11)
        Me._opDtd_0.Name = "_opDtd_0"
        Me._opDtd_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opDtd_0.Size = New System.Drawing.Size(236, 25)
        Me._opDtd_0.TabIndex = 24
        Me._opDtd_0.TabStop = True
        Me._opDtd_0.Text = "平成23年3月以前に契約を締結した工事"
        Me._opDtd_0.UseVisualStyleBackColor = False
        '
        '_opDtd_1
        '
        Me._opDtd_1.BackColor = System.Drawing.SystemColors.Control
        Me._opDtd_1.Checked = True
        Me._opDtd_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._opDtd_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opDtd_1.Location = New System.Drawing.Point(255, 11)
        Me._opDtd_1.Name = "_opDtd_1"
        Me._opDtd_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opDtd_1.Size = New System.Drawing.Size(223, 25)
        Me._opDtd_1.TabIndex = 23
        Me._opDtd_1.TabStop = True
        Me._opDtd_1.Text = "平成23年4月以降に契約を締結した工事"
        Me._opDtd_1.UseVisualStyleBackColor = False
        '
        'frmDataOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(540, 553)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.pbImage)
        Me.Controls.Add(Me.pbInfo)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.tbFName)
        Me.Controls.Add(Me.filWrite)
        Me.Controls.Add(Me.dirWrite)
        Me.Controls.Add(Me.drvWrite)
        Me.Controls.Add(Me.pbBack)
        Me.Controls.Add(Me.pbWrite)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(301, 147)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataOut"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "【4001】　道路施設基本データ作成システム　（ﾌｧｲﾙ出力：出力先指定）"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
