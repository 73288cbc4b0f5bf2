<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents cbHelp As System.Windows.Forms.Button
    Public WithEvents pbSet As System.Windows.Forms.Button
    Public WithEvents tbShisetuName As System.Windows.Forms.TextBox
    Public WithEvents tbKojiName As System.Windows.Forms.TextBox
    Public WithEvents pbBack As System.Windows.Forms.Button
    Public WithEvents pbZumenDel As System.Windows.Forms.Button
    Public WithEvents pbThumb1 As System.Windows.Forms.Button
    Public WithEvents pbZumenAdd As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents pbThumb2 As System.Windows.Forms.Button
    Public WithEvents pbSyasinDel As System.Windows.Forms.Button
    Public WithEvents pbSyasinAdd As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageSet))
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbZumenAdd = New System.Windows.Forms.Button()
        Me.pbSyasinAdd = New System.Windows.Forms.Button()
        Me.cbHelp = New System.Windows.Forms.Button()
        Me.pbSet = New System.Windows.Forms.Button()
        Me.tbShisetuName = New System.Windows.Forms.TextBox()
        Me.tbKojiName = New System.Windows.Forms.TextBox()
        Me.pbBack = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pbZumenDel = New System.Windows.Forms.Button()
        Me.pbThumb1 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewButtonColumn1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewButtonColumn2 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pbThumb2 = New System.Windows.Forms.Button()
        Me.pbSyasinDel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbZumenAdd
        '
        Me.pbZumenAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbZumenAdd.BackColor = System.Drawing.SystemColors.Control
        Me.pbZumenAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbZumenAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbZumenAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbZumenAdd.Location = New System.Drawing.Point(19, 248)
        Me.pbZumenAdd.Name = "pbZumenAdd"
        Me.pbZumenAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbZumenAdd.Size = New System.Drawing.Size(85, 22)
        Me.pbZumenAdd.TabIndex = 9
        Me.pbZumenAdd.Text = "追加"
        Me.ToolTip1.SetToolTip(Me.pbZumenAdd, "図面情報の登録数を追加します。")
        Me.pbZumenAdd.UseVisualStyleBackColor = False
        '
        'pbSyasinAdd
        '
        Me.pbSyasinAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbSyasinAdd.BackColor = System.Drawing.SystemColors.Control
        Me.pbSyasinAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbSyasinAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pbSyasinAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbSyasinAdd.Location = New System.Drawing.Point(19, 248)
        Me.pbSyasinAdd.Name = "pbSyasinAdd"
        Me.pbSyasinAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbSyasinAdd.Size = New System.Drawing.Size(85, 22)
        Me.pbSyasinAdd.TabIndex = 14
        Me.pbSyasinAdd.Text = "追加"
        Me.ToolTip1.SetToolTip(Me.pbSyasinAdd, "写真情報の登録数を追加します。")
        Me.pbSyasinAdd.UseVisualStyleBackColor = False
        '
        'cbHelp
        '
        Me.cbHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbHelp.Image = CType(resources.GetObject("cbHelp.Image"), System.Drawing.Image)
        Me.cbHelp.Location = New System.Drawing.Point(626, 19)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHelp.Size = New System.Drawing.Size(31, 20)
        Me.cbHelp.TabIndex = 8
        Me.cbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbHelp.UseVisualStyleBackColor = False
        '
        'pbSet
        '
        Me.pbSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbSet.BackColor = System.Drawing.SystemColors.Control
        Me.pbSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbSet.Location = New System.Drawing.Point(213, 377)
        Me.pbSet.Name = "pbSet"
        Me.pbSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbSet.Size = New System.Drawing.Size(113, 33)
        Me.pbSet.TabIndex = 7
        Me.pbSet.Text = "登録"
        Me.pbSet.UseVisualStyleBackColor = False
        '
        'tbShisetuName
        '
        Me.tbShisetuName.AcceptsReturn = True
        Me.tbShisetuName.BackColor = System.Drawing.SystemColors.Control
        Me.tbShisetuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbShisetuName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbShisetuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbShisetuName.Location = New System.Drawing.Point(159, 52)
        Me.tbShisetuName.MaxLength = 0
        Me.tbShisetuName.Name = "tbShisetuName"
        Me.tbShisetuName.ReadOnly = True
        Me.tbShisetuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbShisetuName.Size = New System.Drawing.Size(434, 22)
        Me.tbShisetuName.TabIndex = 3
        Me.tbShisetuName.TabStop = False
        '
        'tbKojiName
        '
        Me.tbKojiName.AcceptsReturn = True
        Me.tbKojiName.BackColor = System.Drawing.SystemColors.Control
        Me.tbKojiName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbKojiName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbKojiName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbKojiName.Location = New System.Drawing.Point(159, 19)
        Me.tbKojiName.MaxLength = 0
        Me.tbKojiName.Name = "tbKojiName"
        Me.tbKojiName.ReadOnly = True
        Me.tbKojiName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbKojiName.Size = New System.Drawing.Size(434, 22)
        Me.tbKojiName.TabIndex = 1
        Me.tbKojiName.TabStop = False
        '
        'pbBack
        '
        Me.pbBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbBack.BackColor = System.Drawing.SystemColors.Control
        Me.pbBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbBack.Location = New System.Drawing.Point(358, 377)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbBack.Size = New System.Drawing.Size(113, 33)
        Me.pbBack.TabIndex = 0
        Me.pbBack.Text = "戻る"
        Me.pbBack.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.DataGridView1)
        Me.Frame1.Controls.Add(Me.pbZumenDel)
        Me.Frame1.Controls.Add(Me.pbThumb1)
        Me.Frame1.Controls.Add(Me.pbZumenAdd)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(22, 92)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(318, 279)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "図面"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(13, 25)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.DataGridView1.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(291, 215)
        Me.DataGridView1.TabIndex = 12
        '
        'Column1
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.Black
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle29
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.Text = "確認"
        Me.Column1.UseColumnTextForButtonValue = True
        Me.Column1.Width = 40
        '
        'Column2
        '
        DataGridViewCellStyle30.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle30
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.Text = "…"
        Me.Column3.UseColumnTextForButtonValue = True
        Me.Column3.Width = 30
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.MaxInputLength = 255
        Me.Column5.Name = "Column5"
        Me.Column5.Visible = False
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.Visible = False
        '
        'pbZumenDel
        '
        Me.pbZumenDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbZumenDel.BackColor = System.Drawing.SystemColors.Control
        Me.pbZumenDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbZumenDel.Enabled = False
        Me.pbZumenDel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pbZumenDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbZumenDel.Location = New System.Drawing.Point(115, 248)
        Me.pbZumenDel.Name = "pbZumenDel"
        Me.pbZumenDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbZumenDel.Size = New System.Drawing.Size(85, 22)
        Me.pbZumenDel.TabIndex = 11
        Me.pbZumenDel.Text = "削除"
        Me.pbZumenDel.UseVisualStyleBackColor = False
        '
        'pbThumb1
        '
        Me.pbThumb1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbThumb1.BackColor = System.Drawing.SystemColors.Control
        Me.pbThumb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbThumb1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pbThumb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbThumb1.Location = New System.Drawing.Point(213, 248)
        Me.pbThumb1.Name = "pbThumb1"
        Me.pbThumb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbThumb1.Size = New System.Drawing.Size(85, 22)
        Me.pbThumb1.TabIndex = 10
        Me.pbThumb1.Text = "サムネイル"
        Me.pbThumb1.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.DataGridView2)
        Me.Frame2.Controls.Add(Me.pbThumb2)
        Me.Frame2.Controls.Add(Me.pbSyasinDel)
        Me.Frame2.Controls.Add(Me.pbSyasinAdd)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(345, 92)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(317, 279)
        Me.Frame2.TabIndex = 6
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "写真"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.ColumnHeadersVisible = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewButtonColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewButtonColumn2, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DataGridView2.EnableHeadersVisualStyles = False
        Me.DataGridView2.Location = New System.Drawing.Point(13, 25)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.DataGridView2.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView2.RowTemplate.Height = 20
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(291, 215)
        Me.DataGridView2.TabIndex = 15
        '
        'DataGridViewButtonColumn1
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewButtonColumn1.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewButtonColumn1.HeaderText = "Column1"
        Me.DataGridViewButtonColumn1.Name = "DataGridViewButtonColumn1"
        Me.DataGridViewButtonColumn1.Text = "確認"
        Me.DataGridViewButtonColumn1.UseColumnTextForButtonValue = True
        Me.DataGridViewButtonColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle32.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'DataGridViewButtonColumn2
        '
        Me.DataGridViewButtonColumn2.HeaderText = "Column3"
        Me.DataGridViewButtonColumn2.Name = "DataGridViewButtonColumn2"
        Me.DataGridViewButtonColumn2.Text = "…"
        Me.DataGridViewButtonColumn2.UseColumnTextForButtonValue = True
        Me.DataGridViewButtonColumn2.Width = 30
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 255
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'pbThumb2
        '
        Me.pbThumb2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbThumb2.BackColor = System.Drawing.SystemColors.Control
        Me.pbThumb2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbThumb2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pbThumb2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbThumb2.Location = New System.Drawing.Point(215, 248)
        Me.pbThumb2.Name = "pbThumb2"
        Me.pbThumb2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbThumb2.Size = New System.Drawing.Size(85, 22)
        Me.pbThumb2.TabIndex = 12
        Me.pbThumb2.Text = "サムネイル"
        Me.pbThumb2.UseVisualStyleBackColor = False
        '
        'pbSyasinDel
        '
        Me.pbSyasinDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbSyasinDel.BackColor = System.Drawing.SystemColors.Control
        Me.pbSyasinDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbSyasinDel.Enabled = False
        Me.pbSyasinDel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pbSyasinDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbSyasinDel.Location = New System.Drawing.Point(113, 248)
        Me.pbSyasinDel.Name = "pbSyasinDel"
        Me.pbSyasinDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbSyasinDel.Size = New System.Drawing.Size(85, 22)
        Me.pbSyasinDel.TabIndex = 13
        Me.pbSyasinDel.Text = "削除"
        Me.pbSyasinDel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(79, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "施設名"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(79, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "工事名"
        '
        'frmImageSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(680, 418)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbHelp)
        Me.Controls.Add(Me.pbSet)
        Me.Controls.Add(Me.tbShisetuName)
        Me.Controls.Add(Me.tbKojiName)
        Me.Controls.Add(Me.pbBack)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmImageSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "道路施設基本データ作成システム　（画像設定）"
        Me.Frame1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewButtonColumn1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewButtonColumn2 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
