' Stand-in for DAO's DBEngine, Workspaces and Workspace (Jet database engine), over SQLite through
' Mono.Data.Sqlite. One SQLite connection per database file is shared by every Database object
' opened on it, and the default workspace's transactions span all of those files.
Imports System.Collections.Generic
Imports System.IO
Imports Mono.Data.Sqlite

Namespace DAO

    Public Class DBEngine
        Private ReadOnly mWorkspaces As New Workspaces()

        Public ReadOnly Property Workspaces As Workspaces
            Get
                Return mWorkspaces
            End Get
        End Property

        ''' <summary>Opens an existing database file; a missing file throws.</summary>
        Public Function OpenDatabase(Name As String) As Database
            Return New Database(Engine.Attach(Name))
        End Function
    End Class

    Public Class Workspaces
        Private ReadOnly mDefault As New Workspace()

        Default Public ReadOnly Property Item(Index As Object) As Workspace
            Get
                If CInt(Index) <> 0 Then Throw New ArgumentOutOfRangeException("Index", "Item not found in this collection.")
                Return mDefault
            End Get
        End Property
    End Class

    Public Class Workspace
        ''' <summary>Starts a transaction on every open database and on any opened before it ends.</summary>
        Public Sub BeginTrans()
            Engine.Depth += 1
            For Each f In Engine.Files.Values
                f.Level(Engine.Depth)
            Next
        End Sub

        Public Sub CommitTrans(Optional Options As Integer = 0)
            Engine.EndTrans("RELEASE dao")
        End Sub

        Public Sub Rollback()
            Engine.EndTrans("ROLLBACK TO dao; RELEASE dao")
        End Sub
    End Class

    ''' <summary>The open database files and the default workspace's transaction depth.</summary>
    Friend Module Engine
        Friend ReadOnly Files As New Dictionary(Of String, DbFile)(StringComparer.Ordinal)
        Friend Depth As Integer

        Friend Function Attach(name As String) As DbFile
            Dim path = Resolve(name)
            Dim f As DbFile = Nothing
            If Not Files.TryGetValue(path, f) Then
                JetFunctions.Register()
                f = New DbFile(path)
                Files.Add(path, f)
                f.Level(Depth)
            End If
            f.Users += 1
            Return f
        End Function

        Friend Sub Detach(f As DbFile)
            f.Users -= 1
            CloseIdle(f)
        End Sub

        ''' <summary>Closes a file's connection once no Database uses it and no transaction is open.</summary>
        Private Sub CloseIdle(f As DbFile)
            If f.Users <= 0 AndAlso Depth = 0 Then
                f.Conn.Close()
                Files.Remove(f.Path)
            End If
        End Sub

        Friend Sub EndTrans(sql As String)
            If Depth = 0 Then Throw New InvalidOperationException("You tried to commit or rollback a transaction without first beginning a transaction.")
            For Each f In Files.Values
                If f.Depth = Depth Then
                    f.Execute(sql)
                    f.Depth -= 1
                End If
            Next
            Depth -= 1
            For Each f In New List(Of DbFile)(Files.Values)
                CloseIdle(f)
            Next
        End Sub

        ''' <summary>The file a Windows path names: "\" as the separator, letter case ignored as Windows does.</summary>
        Private Function Resolve(name As String) As String
            Dim full = System.IO.Path.GetFullPath(name.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            If File.Exists(full) Then Return full
            Dim dir = System.IO.Path.GetPathRoot(full)
            For Each part In full.Substring(dir.Length).Split(System.IO.Path.DirectorySeparatorChar)
                If part = "" Then Continue For
                Dim found As String = Nothing
                If Directory.Exists(dir) Then
                    For Each entry In Directory.GetFileSystemEntries(dir)
                        If String.Equals(System.IO.Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase) Then found = entry : Exit For
                    Next
                End If
                If found Is Nothing Then Throw New FileNotFoundException("Could not find file '" & name & "'.", name)
                dir = found
            Next
            If Not File.Exists(dir) Then Throw New FileNotFoundException("Could not find file '" & name & "'.", name)
            Return dir
        End Function
    End Module

    ''' <summary>One database file: its shared connection, its savepoint depth and its catalog.</summary>
    Friend Class DbFile
        Friend ReadOnly Path As String
        Friend ReadOnly Conn As SqliteConnection
        Friend Users As Integer
        Friend Depth As Integer
        Private mVersion As Long = -1
        ' Fold key (width and case folded) of every table and column name -> its stored spelling,
        ' Nothing when two spellings share a key.
        Private ReadOnly mNames As New Dictionary(Of String, String)
        ' Table name -> its columns as {name, declared type}.
        Private ReadOnly mTables As New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(filePath As String)
            Path = filePath
            Dim b As New SqliteConnectionStringBuilder()
            b.DataSource = filePath
            Conn = New SqliteConnection(b.ConnectionString)
            Conn.Open()
        End Sub

        ''' <summary>Opens savepoints until this file is at the workspace's transaction depth.</summary>
        Friend Sub Level(target As Integer)
            While Depth < target
                Execute("SAVEPOINT dao")
                Depth += 1
            End While
        End Sub

        Friend Function Command(sql As String, args As IList(Of Object)) As SqliteCommand
            Dim cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            If args IsNot Nothing Then
                For i = 0 To args.Count - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
            End If
            Return cmd
        End Function

        Friend Function Execute(sql As String, Optional args As IList(Of Object) = Nothing) As Integer
            Using cmd = Command(sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Reads the table and column names again when the schema has changed.</summary>
        Friend Sub LoadCatalog()
            Dim version As Long
            Using cmd = Command("PRAGMA schema_version", Nothing)
                version = Convert.ToInt64(cmd.ExecuteScalar())
            End Using
            If version = mVersion Then Return
            mVersion = version
            mNames.Clear()
            mTables.Clear()
            Dim tables As New List(Of String)
            Using cmd = Command("SELECT name FROM sqlite_master WHERE type = 'table'", Nothing), rd = cmd.ExecuteReader()
                While rd.Read()
                    tables.Add(rd.GetString(0))
                End While
            End Using
            For Each t In tables
                AddName(t)
                Dim cols As New List(Of String())
                Using cmd = Command("PRAGMA table_info([" & t & "])", Nothing), rd = cmd.ExecuteReader()
                    While rd.Read()
                        cols.Add(New String() {rd.GetString(1), Convert.ToString(rd.GetValue(2))})
                        AddName(rd.GetString(1))
                    End While
                End Using
                mTables(t) = cols
            Next
        End Sub

        Private Sub AddName(name As String)
            Dim key = JetFunctions.Fold(name)
            Dim known As String = Nothing
            If Not mNames.TryGetValue(key, known) Then
                mNames.Add(key, name)
            ElseIf known IsNot Nothing AndAlso Not String.Equals(known, name, StringComparison.OrdinalIgnoreCase) Then
                mNames(key) = Nothing
            End If
        End Sub

        ''' <summary>The stored spelling of a table or column name written with other widths or case.</summary>
        Friend Function Canonical(name As String) As String
            Dim known As String = Nothing
            If mNames.TryGetValue(JetFunctions.Fold(name), known) AndAlso known IsNot Nothing Then Return known
            Return name
        End Function

        ''' <summary>The columns of a table, or Nothing when there is no such table.</summary>
        Friend Function Columns(table As String) As List(Of String())
            Dim cols As List(Of String()) = Nothing
            mTables.TryGetValue(table, cols)
            Return cols
        End Function
    End Class

End Namespace
