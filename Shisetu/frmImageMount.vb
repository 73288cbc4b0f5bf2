' A partial Windows Forms dialog that declares its designer controls and a few private form-level
' fields. The constructor runs InitializeComponent, which must happen before any control field is
' used, because each field stays Nothing until then. Dispose releases the component container only
' on explicit disposal and always passes on to the base form. The controls include text boxes,
' combo boxes, buttons, a progress bar and several AxImageKit and AxImageKitThumb ActiveX
' controls. The private fields hold two matching sets of path, name and number, plus a parent
' table name and a flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmImageMount
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call. During finalization, other managed
		' objects may already be gone, so the container is touched only in this case.
		If Disposing Then
			' The container can be Nothing when the designer added no components that need it, so
			' this check avoids a NullReferenceException.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This runs whether or not Disposing is set, so the base form always releases its own
		' resources.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ProgBar As System.Windows.Forms.ProgressBar
	Public WithEvents pdDlgDisp As System.Windows.Forms.Button
	Public WithEvents cbHelp As System.Windows.Forms.Button
	Public WithEvents txtZumenSize As System.Windows.Forms.TextBox
	Public WithEvents txtShisetuName As System.Windows.Forms.TextBox
	Public WithEvents txtBaitaiName As System.Windows.Forms.TextBox
	Public WithEvents txtFileName As System.Windows.Forms.TextBox
	Public WithEvents txtMakeDate As System.Windows.Forms.TextBox
	Public WithEvents txtZumenName As System.Windows.Forms.TextBox
	Public WithEvents txtDispSort As System.Windows.Forms.TextBox
	''' <summary>
	''' The numbered controls, such as these four comment boxes, are separate fields and not an
	''' array. The number is only part of each name.
	''' </summary>
	Public WithEvents _txtComment_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtComment_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtComment_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtComment_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblNotes_1 As System.Windows.Forms.Label
	Public WithEvents _ImgGazou_1 As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents _lblNotes_0 As System.Windows.Forms.Label
	Public WithEvents _ImgGazou_0 As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents _lblNotes_3 As System.Windows.Forms.Label
	Public WithEvents _ImgGazou_3 As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents _lblNotes_2 As System.Windows.Forms.Label
	Public WithEvents _ImgGazou_2 As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents ImgWork As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents ImgWork2 As AxIMAGEKIT7Lib.AxImageKit
	Public WithEvents _FrameImage_0 As System.Windows.Forms.GroupBox
	Public WithEvents cmbPattern As System.Windows.Forms.ComboBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents pbRun As System.Windows.Forms.Button
	Public WithEvents cmbZumen As System.Windows.Forms.ComboBox
	Public WithEvents _cmbDataKbn_0 As System.Windows.Forms.ComboBox
	Public WithEvents ImgImgThumb As AxIMAGEKIT7THUMBLib.AxImageKitThumb
	Public WithEvents ImgOrgThumb As AxIMAGEKIT7THUMBLib.AxImageKitThumb
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblZumenSize As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents lblKoushu As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_17 As System.Windows.Forms.Label
	Public WithEvents _Label2_16 As System.Windows.Forms.Label
	Public WithEvents _Label2_14 As System.Windows.Forms.Label
	Public WithEvents _Label2_15 As System.Windows.Forms.Label
	Public WithEvents _Label2_13 As System.Windows.Forms.Label
	Public WithEvents _Label2_12 As System.Windows.Forms.Label
	Public WithEvents _Label2_11 As System.Windows.Forms.Label
	Public WithEvents _Label2_10 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
#End Region

#Region "フォーム変数"
	''' <summary>
	''' The Org and Img fields form matching trios of path, name and number. The numbers are Short,
	''' so each can hold only -32768 to 32767.
	''' </summary>
	Private mstrOrgPath As String
	Private mstrOrgName As String
	Private mintOrgNumber As Short

	Private mstrImgPath As String
	Private mstrImgName As String
	Private mintImgNumber As Short

	Private mstrOyaTblName As String '親テーブル名
	Private mintGazouFlg As Short
#End Region

End Class
