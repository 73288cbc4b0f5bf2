' Stands in for FileSystemObject and FileSystemObjectClass of the Microsoft Scripting Runtime
' (scrrun.dll), over System.IO. Paths may come with "\" separators; they are read with "/" here.
Namespace Scripting

    Friend Module FsoPaths

        ''' <summary>
        ''' The path with "\" read as the local separator. Names are matched regardless of case, as
        ''' on Windows: a part that is not there as written is taken in the case it has on disk.
        ''' </summary>
        Friend Function Local(ByVal Path As String) As String
            If Global.System.IO.Path.DirectorySeparatorChar <> "/"c Then Return Path
            Dim p As String = Path.Replace("\"c, "/"c)
            Dim dir As String = Global.System.IO.Path.GetDirectoryName(p)
            Dim name As String = Global.System.IO.Path.GetFileName(p)
            If String.IsNullOrEmpty(dir) OrElse name = "" OrElse Global.System.IO.File.Exists(p) OrElse Global.System.IO.Directory.Exists(p) Then Return p
            dir = Local(dir)
            If Global.System.IO.Directory.Exists(dir) Then
                For Each e As String In Global.System.IO.Directory.EnumerateFileSystemEntries(dir)
                    If String.Equals(Global.System.IO.Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase) Then Return e
                Next
            End If
            Return Global.System.IO.Path.Combine(dir, name)
        End Function

        ''' <summary>The full local path without a trailing separator (but for a root).</summary>
        Friend Function Full(ByVal Path As String) As String
            Dim result As String = Global.System.IO.Path.GetFullPath(Local(Path))
            If result.Length > Global.System.IO.Path.GetPathRoot(result).Length Then
                result = result.TrimEnd(Global.System.IO.Path.DirectorySeparatorChar)
            End If
            Return result
        End Function

        ''' <summary>Text files are Shift-JIS, the ANSI code page of a Japanese Windows.</summary>
        Friend ReadOnly ShiftJis As Text.Encoding = Text.Encoding.GetEncoding(932)

    End Module

    Public Class FileSystemObject

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return Global.System.IO.File.Exists(Local(FileSpec))
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Global.System.IO.Directory.Exists(Local(FolderSpec))
        End Function

        ''' <summary>
        ''' Makes the last folder of the path only: throws when a file or folder of that name
        ''' exists or when the folder above it is missing.
        ''' </summary>
        Public Function CreateFolder(ByVal Path As String) As Folder
            Dim target As String = Full(Path)
            If Global.System.IO.Directory.Exists(target) OrElse Global.System.IO.File.Exists(target) Then
                Throw New Global.System.IO.IOException("File already exists: " & Path)
            End If
            If Not Global.System.IO.Directory.Exists(Global.System.IO.Path.GetDirectoryName(target)) Then
                Throw New Global.System.IO.DirectoryNotFoundException("Path not found: " & Path)
            End If
            Global.System.IO.Directory.CreateDirectory(target)
            Return New Folder(target)
        End Function

        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            GetFile(FileSpec).Delete(Force)
        End Sub

        Public Sub DeleteFolder(ByVal FolderSpec As String, Optional ByVal Force As Boolean = False)
            GetFolder(FolderSpec).Delete(Force)
        End Sub

        ''' <summary>Renames or moves a folder; throws when the destination exists.</summary>
        Public Sub MoveFolder(ByVal Source As String, ByVal Destination As String)
            Global.System.IO.Directory.Move(Full(Source), Full(Destination))
        End Sub

        ''' <summary>
        ''' Copies a folder with everything in it. A destination ending in a separator is the
        ''' folder to copy into (giving destination\name of source); otherwise it is the copy's
        ''' own name.
        ''' </summary>
        Public Sub CopyFolder(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            Dim src As String = Full(Source)
            Dim dst As String = Local(Destination)
            If dst.EndsWith(Global.System.IO.Path.DirectorySeparatorChar) Then
                dst = Global.System.IO.Path.Combine(dst, Global.System.IO.Path.GetFileName(src))
            End If
            CopyTree(src, Full(dst), OverWriteFiles)
        End Sub

        Private Shared Sub CopyTree(ByVal Source As String, ByVal Target As String, ByVal OverWriteFiles As Boolean)
            Global.System.IO.Directory.CreateDirectory(Target)
            For Each f As String In Global.System.IO.Directory.GetFiles(Source)
                Global.System.IO.File.Copy(f, Global.System.IO.Path.Combine(Target, Global.System.IO.Path.GetFileName(f)), OverWriteFiles)
            Next
            For Each d As String In Global.System.IO.Directory.GetDirectories(Source)
                CopyTree(d, Global.System.IO.Path.Combine(Target, Global.System.IO.Path.GetFileName(d)), OverWriteFiles)
            Next
        End Sub

        Public Function GetFile(ByVal FilePath As String) As File
            Dim target As String = Full(FilePath)
            If Not Global.System.IO.File.Exists(target) Then Throw New Global.System.IO.FileNotFoundException("File not found: " & FilePath, FilePath)
            Return New File(target)
        End Function

        ''' <summary>The last part of the path, whether or not it exists.</summary>
        Public Function GetFileName(ByVal Path As String) As String
            Return Global.System.IO.Path.GetFileName(Path.Replace("\"c, "/"c))
        End Function

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            Dim target As String = Full(FolderPath)
            If Not Global.System.IO.Directory.Exists(target) Then Throw New Global.System.IO.DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New Folder(target)
        End Function

        ''' <summary>
        ''' The mounted root that holds the path (the longest one it starts with), or "" for a path
        ''' that is not rooted.
        ''' </summary>
        Public Function GetDriveName(ByVal Path As String) As String
            Dim p As String = Local(Path)
            If Not Global.System.IO.Path.IsPathRooted(p) Then Return ""
            p = Full(p)
            Dim sep As Char = Global.System.IO.Path.DirectorySeparatorChar
            Dim best As String = Global.System.IO.Path.GetPathRoot(p)
            For Each d As Global.System.IO.DriveInfo In Global.System.IO.DriveInfo.GetDrives()
                Dim r As String = d.Name
                If r.Length > best.Length AndAlso (p = r.TrimEnd(sep) OrElse p.StartsWith(r.TrimEnd(sep) & sep, StringComparison.Ordinal)) Then best = r
            Next
            Return best
        End Function

        ''' <summary>The drive of a mounted root as GetDriveName gives it; throws for any other.</summary>
        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            Dim sep As Char = Global.System.IO.Path.DirectorySeparatorChar
            Dim spec As String = Local(DriveSpec).TrimEnd(sep)
            For Each d As Global.System.IO.DriveInfo In Global.System.IO.DriveInfo.GetDrives()
                If d.Name.TrimEnd(sep) = spec Then Return New Drive(d)
            Next
            Throw New Global.System.IO.DriveNotFoundException("Drive not found: " & DriveSpec)
        End Function

        ''' <summary>Opens a Shift-JIS text file for reading (the only mode the program uses).</summary>
        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading, Optional ByVal Create As Boolean = False, Optional ByVal Format As Tristate = Tristate.TristateFalse) As TextStream
            Return New TextStream(New Global.System.IO.StreamReader(Local(FileName), ShiftJis, False))
        End Function

        ''' <summary>Creates a Shift-JIS text file; throws when it exists and Overwrite is False.</summary>
        Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True, Optional ByVal Unicode As Boolean = False) As TextStream
            Dim mode As Global.System.IO.FileMode = If(Overwrite, Global.System.IO.FileMode.Create, Global.System.IO.FileMode.CreateNew)
            Dim stream As New Global.System.IO.FileStream(Local(FileName), mode, Global.System.IO.FileAccess.Write)
            Return New TextStream(New Global.System.IO.StreamWriter(stream, ShiftJis))
        End Function

    End Class

    ''' <summary>The coclass name; assignable to FileSystemObject.</summary>
    Public Class FileSystemObjectClass
        Inherits FileSystemObject
    End Class

End Namespace
