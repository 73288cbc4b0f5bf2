Option Strict Off
Option Explicit On
''' <summary>
''' Byte-oriented string functions of VB6, counted in Shift-JIS (code page 932): a half-width
''' character is one byte and a full-width character two.
''' </summary>
Module VBStrings
    Private ReadOnly SJis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    Public Function LenB(ByVal str As String) As Integer
        If str Is Nothing Then Return 0
        Return SJis.GetByteCount(str)
    End Function

    ''' <summary>
    ''' Cuts lKazu bytes from byte position lStart (1-based); without lKazu, up to the end.
    ''' </summary>
    Public Function MidB(ByVal str As String, ByVal lStart As Integer, Optional ByVal lKazu As Integer = -1) As String
        Dim b() As Byte = SJis.GetBytes(ConvStr(str))
        If lStart > b.Length Then Return ""
        If lKazu < 0 OrElse lStart - 1 + lKazu > b.Length Then lKazu = b.Length - lStart + 1
        Return SJis.GetString(b, lStart - 1, lKazu)
    End Function
End Module
