<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataOutCheck
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents pbBack As System.Windows.Forms.Button
    Public WithEvents pbOutput As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents tbkekka As System.Windows.Forms.TextBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataOutCheck))
		Me.pbBack = New System.Windows.Forms.Button()
		Me.pbOutput = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.tbkekka = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'pbBack
		'
		Me.pbBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pbBack.BackColor = System.Drawing.SystemColors.Control
		Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.pbBack.Location = New System.Drawing.Point(763, 481)
		Me.pbBack.Name = "pbBack"
		Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.pbBack.Size = New System.Drawing.Size(113, 33)
		Me.pbBack.TabIndex = 3
		Me.pbBack.Text = "閉じる"
		Me.pbBack.UseVisualStyleBackColor = False
		'
		'pbOutput
		'
		Me.pbOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pbOutput.BackColor = System.Drawing.SystemColors.Control
		Me.pbOutput.Cursor = System.Windows.Forms.Cursors.Default
		Me.pbOutput.ForeColor = System.Drawing.SystemColors.ControlText
		Me.pbOutput.Location = New System.Drawing.Point(644, 481)
		Me.pbOutput.Name = "pbOutput"
		Me.pbOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.pbOutput.Size = New System.Drawing.Size(113, 33)
		Me.pbOutput.TabIndex = 2
		Me.pbOutput.Text = "チェック結果出力"
		Me.pbOutput.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(93, 21)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "チェック結果"
		'
		'tbkekka
		'
		Me.tbkekka.AcceptsReturn = True
		Me.tbkekka.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tbkekka.BackColor = System.Drawing.SystemColors.Window
		Me.tbkekka.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbkekka.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.tbkekka.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbkekka.Location = New System.Drawing.Point(15, 33)
		Me.tbkekka.MaxLength = 0
		Me.tbkekka.Multiline = True
		Me.tbkekka.Name = "tbkekka"
		Me.tbkekka.ReadOnly = True
		Me.tbkekka.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbkekka.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.tbkekka.Size = New System.Drawing.Size(861, 437)
		Me.tbkekka.TabIndex = 5
		'
		'frmDataOutCheck
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(888, 526)
		Me.Controls.Add(Me.tbkekka)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.pbBack)
		Me.Controls.Add(Me.pbOutput)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDataOutCheck"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "道路施設基本データ作成システム"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
