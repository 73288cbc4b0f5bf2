' Reads and writes single values in an INI file through the ANSI Win32 profile-string functions,
' using the path and buffer size held by the instance. GetProfile passes both to the native read
' and cuts the result at its first NUL through TrimNull. SetProfile turns its value into text and
' writes it.
Imports System.Runtime.InteropServices

Public Class IniAccess
    'IniAccess－INIファイルの読み書きをサポートするためのクラス

    '内部変数/定数宣言
    '-------------------------------------------------------------------------------
    ' INI file value access routine class module
    ' 2002. 2.22 WINAPI TechnicalArticle
    '-------------------------------------------------------------------------------

    Private Declare Function GetPrivateProfileString Lib "KERNEL32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpValue As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Read buffer lengths in characters: DefSize is the default, and MaxSize is the upper bound
    ''' that both the constructor and BufferSize accept.
    ''' </summary>
    Private Const DefSize As Short = 255
    Private Const MaxSize As Short = 4096
    Private m_INI As String
    Private m_Size As Integer

    Public Sub New(Optional ByVal FileName As String = "", Optional ByVal BufSize As Integer = DefSize)
        m_INI = FileName
        ' A BufSize outside 1 to 4096 is ignored, so m_Size keeps the Integer default of zero.
        If BufSize > 0 And BufSize <= MaxSize Then m_Size = BufSize

    End Sub

    Property BufferSize() As Integer
        Get
            BufferSize = m_Size
        End Get
        Set(ByVal Value As Integer)
            ' An out-of-range value leaves the current size unchanged.
            If Value > 0 And Value <= MaxSize Then m_Size = Value
        End Set
    End Property

    Property FileName() As String
        Get
            FileName = m_INI
        End Get
        Set(ByVal Value As String)
            ' The setter trims spaces from the path, while the constructor stores FileName as
            ' given.
            m_INI = Trim(Value)
        End Set
    End Property

    Public Function GetProfile(ByVal Section As String, ByVal Entry As String) As Object
        'INIの値を取得する関数
        Dim ret As Integer
        Dim tmp As System.Text.StringBuilder
        ' The capacity equals the nSize passed below, so the native call writes at most m_Size
        ' characters, including its terminating NUL.
        tmp = New System.Text.StringBuilder("" & ChrW(0), m_Size)
        ret = GetPrivateProfileString(Section, Entry, "", tmp, m_Size, m_INI)
        ' The call returns the count of characters copied, so a missing key and an empty value
        ' both end up as "".
        If ret = 0 Then
            GetProfile = ""
        Else
            GetProfile = TrimNull(tmp)
        End If

    End Function

    Public Function SetProfile(ByVal Section As String, ByVal Entry As String, ByVal SetData As Object) As Boolean
        'INIファイルへ値を書き込む関数
        Dim SetVal As String
        Dim ret As Integer
        ' DBNull is written as an empty string, and any other value as its ToString text.
        SetVal = IIf(IsDBNull(SetData), "", SetData).ToString
        ret = WritePrivateProfileString(Section, Entry, SetVal, m_INI)
        If ret = 0 Then
            SetProfile = False
        Else
            SetProfile = True
        End If

    End Function

    Private Function TrimNull(ByVal TrimData As Object) As Object
        'TrimData文字列より切り出す私用関数
        Dim nIndex As Integer
        Dim sBuf As String
        If IsDBNull(TrimData) Then
            TrimNull = ""
            Exit Function
        End If
        sBuf = TrimData.ToString
        nIndex = InStr(1, sBuf, ChrW(0), CompareMethod.Binary)
        Select Case nIndex
            Case 0
                TrimNull = Trim$(sBuf)
            Case 1
                TrimNull = ""
            Case Else
                ' For example, "  abc " followed by a NUL finds the NUL at 7, keeps the first 6
                ' characters and trims them to "abc".
                TrimNull = Trim$(Left$(sBuf, nIndex - 1))
        End Select
    End Function
End Class
