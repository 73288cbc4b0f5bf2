' Stands in for DriveListBox, DirListBox and FileListBox of Microsoft.VisualBasic.Compatibility.VB6,
' on Linux paths: a "drive" is a mounted file-system root ("/" at least), the one holding a path
' being the longest root it starts with. Paths given with "\" are read with "/".
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Friend Module FileControlPaths

        ''' <summary>The full path, "\" read as "/", with no trailing separator but for a root.</summary>
        Friend Function FullPath(ByVal Value As String) As String
            If Global.System.IO.Path.DirectorySeparatorChar = "/"c Then Value = Value.Replace("\"c, "/"c)
            Dim full As String = Global.System.IO.Path.GetFullPath(Value)
            Dim root As String = Global.System.IO.Path.GetPathRoot(full)
            If full.Length > root.Length Then full = full.TrimEnd(Global.System.IO.Path.DirectorySeparatorChar)
            Return full
        End Function

        ''' <summary>The mounted roots, "/" first.</summary>
        Friend Function Roots() As List(Of String)
            Dim result As New List(Of String)
            result.Add(Global.System.IO.Path.GetPathRoot(Global.System.IO.Path.GetFullPath(".")))
            For Each d As Global.System.IO.DriveInfo In Global.System.IO.DriveInfo.GetDrives()
                If Not result.Contains(d.Name) Then result.Add(d.Name)
            Next
            Return result
        End Function

        ''' <summary>The longest root that the full path lies under.</summary>
        Friend Function RootOf(ByVal FullPathValue As String) As String
            Dim best As String = Global.System.IO.Path.GetPathRoot(FullPathValue)
            Dim sep As Char = Global.System.IO.Path.DirectorySeparatorChar
            For Each r As String In Roots()
                Dim prefix As String = r.TrimEnd(sep) & sep
                If r.Length > best.Length AndAlso (FullPathValue = r.TrimEnd(sep) OrElse FullPathValue.StartsWith(prefix, StringComparison.Ordinal)) Then best = r
            Next
            Return best
        End Function

        ''' <summary>Names of the entries that are not hidden, sorted as Windows lists them.</summary>
        Friend Function VisibleNames(ByVal Entries() As String) As List(Of String)
            Dim names As New List(Of String)
            For Each e As String In Entries
                If (Global.System.IO.File.GetAttributes(e) And Global.System.IO.FileAttributes.Hidden) = 0 Then
                    names.Add(Global.System.IO.Path.GetFileName(e))
                End If
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            Return names
        End Function

    End Module

    ''' <summary>
    ''' The drive list: Drive gets the selected root; setting it to a root or to any path selects
    ''' the root holding it, which raises SelectedIndexChanged when the selection moves.
    ''' </summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            MyBase.New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each r As String In Roots()
                Items.Add(r)
            Next
            Drive = Global.System.IO.Directory.GetCurrentDirectory()
        End Sub

        Public Property Drive() As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                Dim root As String = RootOf(FullPath(value))
                If Not Items.Contains(root) Then Items.Add(root)
                SelectedItem = root
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The folder list: the folders from the root down to Path, then Path's subfolders. As in
    ''' VB6, DirListIndex is -1 for Path itself, -2 for its parent and so on up, 0 and above for
    ''' the subfolders; DirList(i) is the full path of entry i. Setting Path to another folder
    ''' refills the list and raises Change (a handler may set Path again); double-clicking an
    ''' entry opens it. A folder that does not exist throws DirectoryNotFoundException.
    ''' </summary>
    Public Class DirListBox
        Inherits ListBox

        Public Event Change As EventHandler

        Private m_Path As String
        Private ReadOnly m_Entries As New List(Of String)
        Private m_CurrentPos As Integer

        Public Sub New()
            MyBase.New()
            m_Path = FullPath(Global.System.IO.Directory.GetCurrentDirectory())
            Fill()
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim full As String = FullPath(value)
                If Not Global.System.IO.Directory.Exists(full) Then Throw New Global.System.IO.DirectoryNotFoundException("Path not found: " & value)
                If full = m_Path Then Exit Property
                m_Path = full
                Fill()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property DirList(ByVal Index As Integer) As String
            Get
                Return m_Entries(m_CurrentPos + 1 + Index)
            End Get
        End Property

        Public ReadOnly Property DirListIndex() As Integer
            Get
                If SelectedIndex < 0 Then Return -1
                Return SelectedIndex - m_CurrentPos - 1
            End Get
        End Property

        Private Sub Fill()
            Dim chain As New List(Of String)
            Dim p As String = m_Path
            Do While p IsNot Nothing
                chain.Insert(0, p)
                p = Global.System.IO.Path.GetDirectoryName(p)
            Loop
            Dim subNames As List(Of String) = VisibleNames(Global.System.IO.Directory.GetDirectories(m_Path))
            BeginUpdate()
            Items.Clear()
            m_Entries.Clear()
            For depth As Integer = 0 To chain.Count - 1
                Dim name As String = Global.System.IO.Path.GetFileName(chain(depth))
                If name = "" Then name = chain(depth)
                Items.Add(New String(" "c, depth * 2) & name)
                m_Entries.Add(chain(depth))
            Next
            m_CurrentPos = chain.Count - 1
            For Each name As String In subNames
                Items.Add(New String(" "c, chain.Count * 2) & name)
                m_Entries.Add(Global.System.IO.Path.Combine(m_Path, name))
            Next
            SelectedIndex = m_CurrentPos
            EndUpdate()
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = m_Entries(SelectedIndex)
        End Sub
    End Class

    ''' <summary>
    ''' The file list: the names of the files in Path that match Pattern (wildcards * and ?,
    ''' several patterns split by ";", case-insensitive as on Windows), sorted. Setting Path or
    ''' Pattern refills it; a folder that does not exist throws DirectoryNotFoundException.
    ''' </summary>
    Public Class FileListBox
        Inherits ListBox

        Private m_Path As String
        Private m_Pattern As String = "*.*"

        Public Sub New()
            MyBase.New()
            m_Path = FullPath(Global.System.IO.Directory.GetCurrentDirectory())
            Fill()
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim full As String = FullPath(value)
                If Not Global.System.IO.Directory.Exists(full) Then Throw New Global.System.IO.DirectoryNotFoundException("Path not found: " & value)
                m_Path = full
                Fill()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                m_Pattern = value
                Fill()
            End Set
        End Property

        Private Sub Fill()
            Dim matchers As New List(Of Regex)
            For Each p As String In m_Pattern.Split(";"c)
                p = p.Trim()
                If p = "*.*" Then p = "*"
                Dim expr As String = "^" & Regex.Escape(p).Replace("\*", ".*").Replace("\?", ".") & "$"
                matchers.Add(New Regex(expr, RegexOptions.IgnoreCase))
            Next
            BeginUpdate()
            Items.Clear()
            For Each name As String In VisibleNames(Global.System.IO.Directory.GetFiles(m_Path))
                For Each m As Regex In matchers
                    If m.IsMatch(name) Then
                        Items.Add(name)
                        Exit For
                    End If
                Next
            Next
            EndUpdate()
        End Sub
    End Class

End Namespace
