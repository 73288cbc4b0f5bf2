Option Strict Off
Option Explicit On
''' <summary>
''' Modeless progress dialog of the data check. The caller sets Text, shows it, advances
''' progDispTime and closes it.
''' </summary>
Friend Class frmPrgsDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The check runs on this thread without handling messages, and Mono's Update paints only the
    ''' form's own window, so the label and the bar are painted here too.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        Label1.Update()
        progDispTime.Update()
    End Sub
End Class
