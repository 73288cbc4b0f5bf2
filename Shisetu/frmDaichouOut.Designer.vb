<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDaichouOut
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents Txt台帳入出力 As System.Windows.Forms.TextBox
    Public WithEvents progressbar1 As System.Windows.Forms.ProgressBar
    Public WithEvents Cmb台帳入出力 As System.Windows.Forms.Button
	Public WithEvents pnlProgressbar1 As System.Windows.Forms.Panel
	Public WithEvents drvWrite As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents dirWrite As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents filWrite As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents tbFName As System.Windows.Forms.TextBox
	Public WithEvents pbBack As System.Windows.Forms.Button
	Public WithEvents pbRun As System.Windows.Forms.Button
	Public WithEvents cbHelp As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDaichouOut))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlProgressbar1 = New System.Windows.Forms.Panel
        Me.Txt台帳入出力 = New System.Windows.Forms.TextBox
        Me.progressbar1 = New System.Windows.Forms.ProgressBar
        Me.Cmb台帳入出力 = New System.Windows.Forms.Button
        Me.drvWrite = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.dirWrite = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.filWrite = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.tbFName = New System.Windows.Forms.TextBox
        Me.pbBack = New System.Windows.Forms.Button
        Me.pbRun = New System.Windows.Forms.Button
        Me.cbHelp = New System.Windows.Forms.Button
        Me.pnlProgressbar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProgressbar1
        '
        Me.pnlProgressbar1.BackColor = System.Drawing.SystemColors.Control
        Me.pnlProgressbar1.Controls.Add(Me.Txt台帳入出力)
        Me.pnlProgressbar1.Controls.Add(Me.progressbar1)
        Me.pnlProgressbar1.Controls.Add(Me.Cmb台帳入出力)
        Me.pnlProgressbar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlProgressbar1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlProgressbar1.Location = New System.Drawing.Point(40, 112)
        Me.pnlProgressbar1.Name = "pnlProgressbar1"
        Me.pnlProgressbar1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlProgressbar1.Size = New System.Drawing.Size(449, 89)
        Me.pnlProgressbar1.TabIndex = 7
        Me.pnlProgressbar1.Visible = False
        '
        'Txt台帳入出力
        '
        Me.Txt台帳入出力.AcceptsReturn = True
        Me.Txt台帳入出力.BackColor = System.Drawing.SystemColors.Control
        Me.Txt台帳入出力.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt台帳入出力.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt台帳入出力.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt台帳入出力.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt台帳入出力.Location = New System.Drawing.Point(16, 16)
        Me.Txt台帳入出力.MaxLength = 0
        Me.Txt台帳入出力.Name = "Txt台帳入出力"
        Me.Txt台帳入出力.ReadOnly = True
        Me.Txt台帳入出力.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt台帳入出力.Size = New System.Drawing.Size(233, 12)
        Me.Txt台帳入出力.TabIndex = 10
        Me.Txt台帳入出力.Text = "台帳出力中です..."
        '
        'progressbar1
        '
        Me.progressbar1.Location = New System.Drawing.Point(16, 40)
        Me.progressbar1.Name = "progressbar1"
        Me.progressbar1.Size = New System.Drawing.Size(417, 25)
        Me.progressbar1.TabIndex = 8
        '
        'Cmb台帳入出力
        '
        Me.Cmb台帳入出力.BackColor = System.Drawing.SystemColors.Control
        Me.Cmb台帳入出力.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb台帳入出力.Enabled = False
        Me.Cmb台帳入出力.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmb台帳入出力.Location = New System.Drawing.Point(0, 0)
        Me.Cmb台帳入出力.Name = "Cmb台帳入出力"
        Me.Cmb台帳入出力.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb台帳入出力.Size = New System.Drawing.Size(449, 89)
        Me.Cmb台帳入出力.TabIndex = 9
        Me.Cmb台帳入出力.UseVisualStyleBackColor = False
        '
        'drvWrite
        '
        Me.drvWrite.BackColor = System.Drawing.SystemColors.Window
        Me.drvWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.drvWrite.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.drvWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drvWrite.FormattingEnabled = True
        Me.drvWrite.Location = New System.Drawing.Point(61, 40)
        Me.drvWrite.Name = "drvWrite"
        Me.drvWrite.Size = New System.Drawing.Size(298, 21)
        Me.drvWrite.TabIndex = 6
        '
        'dirWrite
        '
        Me.dirWrite.BackColor = System.Drawing.SystemColors.Window
        Me.dirWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.dirWrite.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dirWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dirWrite.FormattingEnabled = True
        Me.dirWrite.IntegralHeight = False
        Me.dirWrite.Location = New System.Drawing.Point(60, 79)
        Me.dirWrite.Name = "dirWrite"
        Me.dirWrite.Size = New System.Drawing.Size(298, 201)
        Me.dirWrite.TabIndex = 5
        '
        'filWrite
        '
        Me.filWrite.BackColor = System.Drawing.SystemColors.Control
        Me.filWrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.filWrite.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.filWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filWrite.FormattingEnabled = True
        Me.filWrite.Location = New System.Drawing.Point(364, 79)
        Me.filWrite.Name = "filWrite"
        Me.filWrite.Pattern = "*.*"
        Me.filWrite.Size = New System.Drawing.Size(207, 199)
        Me.filWrite.TabIndex = 4
        '
        'tbFName
        '
        Me.tbFName.AcceptsReturn = True
        Me.tbFName.BackColor = System.Drawing.SystemColors.Control
        Me.tbFName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbFName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbFName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbFName.Location = New System.Drawing.Point(364, 39)
        Me.tbFName.MaxLength = 0
        Me.tbFName.Name = "tbFName"
        Me.tbFName.ReadOnly = True
        Me.tbFName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbFName.Size = New System.Drawing.Size(207, 20)
        Me.tbFName.TabIndex = 3
        Me.tbFName.Text = "*.xls"
        '
        'pbBack
        '
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Location = New System.Drawing.Point(394, 293)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.Size = New System.Drawing.Size(113, 31)
        Me.pbBack.TabIndex = 2
        Me.pbBack.Text = "戻る"
        Me.pbBack.UseVisualStyleBackColor = False
        '
        'pbRun
        '
        Me.pbRun.BackColor = System.Drawing.SystemColors.Control
        Me.pbRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbRun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbRun.Location = New System.Drawing.Point(130, 293)
        Me.pbRun.Name = "pbRun"
        Me.pbRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbRun.Size = New System.Drawing.Size(113, 31)
        Me.pbRun.TabIndex = 1
        Me.pbRun.Text = "実行"
        Me.pbRun.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(542, 9)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 0
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'frmDaichouOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(611, 338)
        Me.Controls.Add(Me.pnlProgressbar1)
        Me.Controls.Add(Me.drvWrite)
        Me.Controls.Add(Me.dirWrite)
        Me.Controls.Add(Me.filWrite)
        Me.Controls.Add(Me.tbFName)
        Me.Controls.Add(Me.pbBack)
        Me.Controls.Add(Me.pbRun)
        Me.Controls.Add(Me.cbHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(223, 233)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDaichouOut"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "道路施設基本データ作成システム　（道路台帳出力：フォルダ指定）"
        Me.pnlProgressbar1.ResumeLayout(False)
        Me.pnlProgressbar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
