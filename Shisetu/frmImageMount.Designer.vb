Partial Class frmImageMount
    Inherits System.Windows.Forms.Form

    Public WithEvents FrameImage As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents ImgGazou As AxImageKitArray.AxImageKitArray
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents cmbDataKbn As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents lblNotes As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtComment As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
