Option Strict Off
Option Explicit On
''' <summary>
''' Modeless progress dialog of the data check. The caller sets Text, shows it, advances
''' progDispTime and closes it.
''' </summary>
Friend Class frmPrgsDlg
    Inherits System.Windows.Forms.Form
End Class
