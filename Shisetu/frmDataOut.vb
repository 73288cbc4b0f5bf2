Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDataOut
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only when Dispose is called explicitly, because during
		' finalization they may already have been collected.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This runs on both paths, so the base form always frees its window handle.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
#End Region

    Dim fsPath As String '書き込み先PATH '保留
    Dim fsFName As String '書き込み先ファイル名 '保留

    Dim fiInfFlg As Short  'データなしを示すフラグ '保留

    Dim fiOrgCnt As Integer
    Dim fiScnt As Integer
    Dim fiExist As Short  '既存履歴表存在フラグ
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until ReDim; reading an
    ''' element or UBound before that throws.
    ''' </summary>
    Dim fsSNo() As String  '支線番号
    Dim fsName() As String  'NAME
    Dim fsKubun() As String  '区分
    Dim fiIchizuErr As Short  '位置図番号エラー

End Class
