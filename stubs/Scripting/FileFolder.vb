' Stands in for File, Files, Folder, Folders and Drive of the Microsoft Scripting Runtime
' (scrrun.dll), over System.IO.
Namespace Scripting

    Public Class File
        Private ReadOnly m_Path As String

        Friend Sub New(ByVal FullPath As String)
            m_Path = FullPath
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return Global.System.IO.Path.GetFileName(m_Path)
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return m_Path
            End Get
        End Property

        ''' <summary>Read-only (1), hidden (2), system (4) and archive (32) bits.</summary>
        Public Property Attributes() As FileAttribute
            Get
                Dim known As Global.System.IO.FileAttributes = Global.System.IO.FileAttributes.ReadOnly Or Global.System.IO.FileAttributes.Hidden Or Global.System.IO.FileAttributes.System Or Global.System.IO.FileAttributes.Archive
                Return CType(Global.System.IO.File.GetAttributes(m_Path) And known, FileAttribute)
            End Get
            Set(ByVal value As FileAttribute)
                ' Only the read-only bit of value is applied, and the hidden, system and archive
                ' bits are cleared on the file, whereas the Scripting Runtime sets each of those
                ' four bits as given.
                If (value And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                    Global.System.IO.File.SetAttributes(m_Path, Global.System.IO.FileAttributes.ReadOnly)
                Else
                    Global.System.IO.File.SetAttributes(m_Path, Global.System.IO.FileAttributes.Normal)
                End If
            End Set
        End Property

        ''' <summary>Copies the file; an existing destination is replaced unless OverWriteFiles is False.</summary>
        Public Sub Copy(ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            Global.System.IO.File.Copy(m_Path, Local(Destination), OverWriteFiles)
        End Sub

        ''' <summary>Without Force a read-only file is not deleted.</summary>
        Public Sub Delete(Optional ByVal Force As Boolean = False)
            If Not Force AndAlso (Attributes And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                Throw New UnauthorizedAccessException("Permission denied: " & m_Path)
            End If
            Global.System.IO.File.Delete(m_Path)
        End Sub
    End Class

    ''' <summary>The entries of a folder, in name order: its files or its subfolders.</summary>
    Public MustInherit Class Entries(Of T)
        Implements IEnumerable

        Private ReadOnly m_Items As New List(Of T)

        Friend Sub New(ByVal names() As String, ByVal make As Func(Of String, T))
            Array.Sort(names, StringComparer.OrdinalIgnoreCase)
            For Each n As String In names
                m_Items.Add(make(n))
            Next
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    Public Class Files
        Inherits Entries(Of File)

        Friend Sub New(ByVal FolderPath As String)
            MyBase.New(Global.System.IO.Directory.GetFiles(FolderPath), Function(n) New File(n))
        End Sub
    End Class

    Public Class Folder
        Private ReadOnly m_Path As String

        Friend Sub New(ByVal FullPath As String)
            m_Path = FullPath
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return Global.System.IO.Path.GetFileName(m_Path)
            End Get
        End Property

        ''' <summary>Directory (16), plus read-only (1) when the folder is read-only: 16 or 17.</summary>
        Public Property Attributes() As FileAttribute
            Get
                Dim info As New Global.System.IO.DirectoryInfo(m_Path)
                ' The hidden, system and archive bits of the folder are never reported here,
                ' unlike the Scripting Runtime, which includes them in the result.
                If (info.Attributes And Global.System.IO.FileAttributes.ReadOnly) = Global.System.IO.FileAttributes.ReadOnly Then
                    Return FileAttribute.Directory Or FileAttribute.ReadOnly
                End If
                Return FileAttribute.Directory
            End Get
            Set(ByVal value As FileAttribute)
                Dim info As New Global.System.IO.DirectoryInfo(m_Path)
                ' Hidden and system bits in value are ignored and cleared on the folder, whereas
                ' the Scripting Runtime applies them.
                If (value And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                    info.Attributes = Global.System.IO.FileAttributes.Directory Or Global.System.IO.FileAttributes.ReadOnly
                Else
                    info.Attributes = Global.System.IO.FileAttributes.Directory
                End If
            End Set
        End Property

        Public ReadOnly Property Files() As Files
            Get
                Return New Files(m_Path)
            End Get
        End Property

        Public ReadOnly Property SubFolders() As Folders
            Get
                Return New Folders(m_Path)
            End Get
        End Property

        ''' <summary>Deletes the folder and all in it; without Force a read-only file in it stops that.</summary>
        Public Sub Delete(Optional ByVal Force As Boolean = False)
            If Not Force Then
                For Each f As String In Global.System.IO.Directory.GetFiles(m_Path, "*", Global.System.IO.SearchOption.AllDirectories)
                    If (Global.System.IO.File.GetAttributes(f) And Global.System.IO.FileAttributes.ReadOnly) = Global.System.IO.FileAttributes.ReadOnly Then
                        Throw New UnauthorizedAccessException("Permission denied: " & f)
                    End If
                Next
            End If
            Global.System.IO.Directory.Delete(m_Path, True)
        End Sub
    End Class

    Public Class Folders
        Inherits Entries(Of Folder)

        Friend Sub New(ByVal FolderPath As String)
            MyBase.New(Global.System.IO.Directory.GetDirectories(FolderPath), Function(n) New Folder(n))
        End Sub
    End Class

    Public Class Drive
        Private ReadOnly m_Info As Global.System.IO.DriveInfo

        Friend Sub New(ByVal Info As Global.System.IO.DriveInfo)
            m_Info = Info
        End Sub

        ''' <summary>The Scripting codes: 0 unknown, 1 removable, 2 fixed, 3 network, 4 CD-ROM, 5 RAM disk.</summary>
        Public ReadOnly Property DriveType() As Integer
            Get
                Select Case m_Info.DriveType
                    Case Global.System.IO.DriveType.Removable
                        Return 1
                    Case Global.System.IO.DriveType.Fixed
                        Return 2
                    Case Global.System.IO.DriveType.Network
                        Return 3
                    Case Global.System.IO.DriveType.CDRom
                        Return 4
                    Case Global.System.IO.DriveType.Ram
                        Return 5
                    Case Else
                        Return 0
                End Select
            End Get
        End Property
    End Class

End Namespace
