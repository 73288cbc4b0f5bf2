' Stands in for FixedLengthString of Microsoft.VisualBasic.Compatibility.VB6 (VB6's String * n).
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A string that always holds exactly MaxChars characters.</summary>
    Public Class FixedLengthString
        Private ReadOnly m_Length As Integer
        Private m_Value As String

        ''' <summary>Starts as MaxChars spaces.</summary>
        Public Sub New(ByVal MaxChars As Integer)
            m_Length = MaxChars
            Value = ""
        End Sub

        ''' <summary>A value set is cut or padded with spaces to the fixed length.</summary>
        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value.Length >= m_Length Then
                    m_Value = value.Substring(0, m_Length)
                Else
                    m_Value = value.PadRight(m_Length)
                End If
            End Set
        End Property
    End Class

End Namespace
