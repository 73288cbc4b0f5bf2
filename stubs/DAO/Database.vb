' Stand-in for DAO's Database, QueryDef, Parameters and Parameter (Jet database engine), over
' SQLite through Mono.Data.Sqlite. The Jet SQL given is translated by JetSql.vb.
Imports System.Collections.Generic

Namespace DAO

    Public Class Database
        Friend ReadOnly File As DbFile
        Private mOpen As Boolean = True
        Private ReadOnly mRecordsets As New List(Of Recordset)

        Friend Sub New(f As DbFile)
            File = f
        End Sub

        Friend Sub CheckOpen()
            If Not mOpen Then Throw New InvalidOperationException("Object invalid or no longer set.")
        End Sub

        ''' <summary>
        ''' The Type argument is ignored here and every recordset is opened the same way, unlike
        ''' DAO, where Type chooses a table, dynaset, snapshot or forward-only recordset.
        ''' </summary>
        Public Function OpenRecordset(Name As String, Optional [Type] As Object = Nothing) As Recordset
            Return Track(New Recordset(Me, Name, Nothing))
        End Function

        Friend Function Track(rs As Recordset) As Recordset
            mRecordsets.Add(rs)
            Return rs
        End Function

        Friend Sub Untrack(rs As Recordset)
            mRecordsets.Remove(rs)
        End Sub

        ''' <summary>Runs an action query (DELETE, UPDATE).</summary>
        Public Sub Execute(Query As String)
            CheckOpen()
            File.Execute(JetSql.Translate(Query, File, Nothing, Nothing))
        End Sub

        ''' <summary>A query with Jet PARAMETERS; the name is ignored (a temporary QueryDef).</summary>
        Public Function CreateQueryDef(Optional Name As String = "", Optional SQLText As String = "") As QueryDef
            CheckOpen()
            Return New QueryDef(Me, SQLText)
        End Function

        ''' <summary>Closes the database and its recordsets; closing twice is harmless.</summary>
        Public Sub Close()
            If Not mOpen Then Return
            For Each rs In mRecordsets.ToArray()
                rs.Close()
            Next
            mOpen = False
            Engine.Detach(File)
        End Sub
    End Class

    Public Class QueryDef
        Private ReadOnly mDb As Database
        Private ReadOnly mSql As String
        Private ReadOnly mParameters As Parameters

        Friend Sub New(db As Database, sql As String)
            mDb = db
            mSql = sql
            mParameters = New Parameters(JetSql.ParameterNames(sql))
        End Sub

        Public ReadOnly Property Parameters As Parameters
            Get
                Return mParameters
            End Get
        End Property

        ''' <summary>
        ''' Type is ignored here too, whereas DAO uses it to choose the kind of recordset the query
        ''' opens.
        ''' </summary>
        Public Function OpenRecordset(Optional [Type] As Object = Nothing) As Recordset
            mDb.CheckOpen()
            Return mDb.Track(New Recordset(mDb, mSql, mParameters))
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly List As New List(Of Parameter)

        Friend Sub New(names As IEnumerable(Of String))
            For Each n In names
                List.Add(New Parameter(n))
            Next
        End Sub

        ''' <summary>The parameter of that name (Jet: case and width ignored); an unknown name throws.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    Dim i = IndexOf(CStr(Index))
                    If i >= 0 Then Return List(i)
                    Throw New ArgumentException("Item not found in this collection.", "Index")
                End If
                Return List(CInt(Index))
            End Get
        End Property

        Friend Function IndexOf(name As String) As Integer
            Dim key = JetFunctions.Fold(name)
            Return List.FindIndex(Function(p) JetFunctions.Fold(p.Name) = key)
        End Function
    End Class

    Public Class Parameter
        Public ReadOnly Property Name As String
        Public Property Value As Object

        Friend Sub New(n As String)
            Name = n
        End Sub
    End Class

End Namespace
