' Stands in for TextStream and the enums IOMode, Tristate and FileAttribute of the Microsoft
' Scripting Runtime (scrrun.dll). Text is Shift-JIS (code page 932), lines end with CRLF.
Namespace Scripting

    Public Enum IOMode
        ForReading = 1
    End Enum

    Public Enum Tristate
        TristateFalse = 0
    End Enum

    Public Enum FileAttribute
        [ReadOnly] = 1
        Directory = 16
    End Enum

    Public Class TextStream
        Private ReadOnly m_Reader As Global.System.IO.StreamReader
        Private ReadOnly m_Writer As Global.System.IO.StreamWriter

        Friend Sub New(ByVal Reader As Global.System.IO.StreamReader)
            m_Reader = Reader
        End Sub

        Friend Sub New(ByVal Writer As Global.System.IO.StreamWriter)
            m_Writer = Writer
        End Sub

        Public ReadOnly Property AtEndOfStream() As Boolean
            Get
                Return m_Reader.EndOfStream
            End Get
        End Property

        ''' <summary>The next line without its line end (CRLF, LF or CR).</summary>
        Public Function ReadLine() As String
            Return m_Reader.ReadLine()
        End Function

        Public Sub Write(ByVal Text As String)
            m_Writer.Write(Text)
        End Sub

        Public Sub WriteLine(ByVal Text As String)
            m_Writer.Write(Text & vbCrLf)
        End Sub

        Public Sub Close()
            If m_Reader IsNot Nothing Then m_Reader.Close()
            If m_Writer IsNot Nothing Then m_Writer.Close()
        End Sub
    End Class

End Namespace
