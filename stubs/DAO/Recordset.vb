' Stand-in for DAO's Recordset, Fields, Field and RecordsetTypeEnum (Jet database engine), over
' SQLite through Mono.Data.Sqlite. A recordset reads all its rows when it opens and keeps their
' rowids (the fixed key set of a dynaset), so it holds no SQLite reader or lock; Edit/Update write
' back to the row by rowid and AddNew/Update inserts into the one table a single-table SELECT reads.
Imports System.Collections.Generic
Imports System.Globalization

Namespace DAO

    ''' <summary>
    ''' Fields makes one Field per result column, and each Field reads and writes through its
    ''' Recordset. A Field gives the copied row's value, or, between Edit or AddNew and Update, the
    ''' value in a buffer. Update writes only the buffer's changed columns and then reads the row
    ''' back from the table.
    ''' </summary>
    Public Enum RecordsetTypeEnum
        dbOpenDynaset = 2
        dbOpenSnapshot = 4
    End Enum

    Public Class Recordset
        Private ReadOnly mDb As Database
        Private ReadOnly mTable As String           ' the table written to, Nothing if not updatable
        Private ReadOnly mNames As New List(Of String)
        Private ReadOnly mTypes As New List(Of String)   ' declared SQLite types
        Private ReadOnly mBase As New List(Of String)    ' table column behind each field, or Nothing
        Private ReadOnly mRows As New List(Of Object())
        Private ReadOnly mRowIds As New List(Of Long)
        Private ReadOnly mFields As Fields
        Private mPos As Integer
        Private mMode As Integer                     ' 0 none, 1 Edit, 2 AddNew
        Private mBuffer As Object()
        Private mDirty As Boolean()
        Private mOpen As Boolean = True

        Friend Sub New(db As Database, jet As String, params As Parameters)
            db.CheckOpen()
            mDb = db
            Dim file = db.File
            Dim args As New List(Of Object)
            If params IsNot Nothing Then
                For Each p In params.List
                    args.Add(If(p.Value Is Nothing, DBNull.Value, p.Value))
                Next
            End If
            Dim table As String = Nothing
            Dim sql = JetSql.Translate(jet, file, params, table)
            ' Updatability depends only on the query's shape. In DAO a snapshot is read-only, but
            ' here no recordset type is taken, so nothing is made read-only by its type.
            mTable = table
            Dim first = If(mTable Is Nothing, 0, 1)
            Using cmd = file.Command(sql, args), rd = cmd.ExecuteReader()
                Dim cols = file.Columns(If(mTable, ""))
                For c = first To rd.FieldCount - 1
                    Dim name = rd.GetName(c)
                    Dim decl = rd.GetDataTypeName(c)
                    Dim base As String = Nothing
                    If cols IsNot Nothing Then
                        Dim col = cols.Find(Function(x) String.Equals(x(0), name, StringComparison.OrdinalIgnoreCase))
                        If col IsNot Nothing Then base = col(0) : decl = col(1)
                    End If
                    mNames.Add(name)
                    mTypes.Add(decl)
                    mBase.Add(base)
                Next
                ' Values are copied once here. A DAO dynaset fetches a record's current values as
                ' it is visited, so it would show later changes made through another recordset;
                ' this stub never does.
                While rd.Read()
                    If first = 1 Then mRowIds.Add(rd.GetInt64(0))
                    mRows.Add(ReadRow(rd, first))
                End While
            End Using
            mFields = New Fields(Me)
        End Sub

        ''' <summary>A row's values: NULL as DBNull.Value, date columns as DateTime.</summary>
        Private Function ReadRow(rd As Mono.Data.Sqlite.SqliteDataReader, first As Integer) As Object()
            Dim row(rd.FieldCount - 1 - first) As Object
            For c = first To rd.FieldCount - 1
                Try
                    row(c - first) = rd.GetValue(c)
                Catch ex As FormatException
                    ' a date column holding text in another layout than SQLite's own
                    Dim s = rd.GetString(c)
                    Dim d As Date
                    row(c - first) = If(Date.TryParse(s, d), CObj(d), s)
                End Try
            Next
            Return row
        End Function

        Private Sub CheckOpen()
            If Not mOpen Then Throw New InvalidOperationException("Object invalid or no longer set.")
        End Sub

        Private Sub CheckCurrent()
            CheckOpen()
            If mPos < 0 OrElse mPos >= mRows.Count Then Throw New InvalidOperationException("No current record.")
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                CheckOpen()
                Return mFields
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                CheckOpen()
                Return mPos >= mRows.Count
            End Get
        End Property

        ''' <summary>
        ''' Unlike DAO, where a dynaset or snapshot counts only the records accessed until MoveLast,
        ''' this gives the full count at once, because every row was read on opening.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                CheckOpen()
                Return mRows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            CheckOpen()
            If mRows.Count = 0 Then Throw New InvalidOperationException("No current record.")
            mMode = 0
            mPos = 0
        End Sub

        ''' <summary>
        ''' Options is ignored here; in DAO it takes dbRunAsync.
        ''' </summary>
        Public Sub MoveLast(Optional Options As Integer = 0)
            CheckOpen()
            If mRows.Count = 0 Then Throw New InvalidOperationException("No current record.")
            mMode = 0
            mPos = mRows.Count - 1
        End Sub

        Public Sub MoveNext()
            CheckCurrent()
            mMode = 0
            mPos += 1
        End Sub

        Public Sub Edit()
            CheckCurrent()
            CheckUpdatable()
            StartBuffer(mRows(mPos))
            mMode = 1
        End Sub

        Public Sub AddNew()
            CheckOpen()
            CheckUpdatable()
            Dim blank(mNames.Count - 1) As Object
            For c = 0 To blank.Length - 1
                blank(c) = DBNull.Value
            Next
            StartBuffer(blank)
            mMode = 2
        End Sub

        Private Sub CheckUpdatable()
            If mTable Is Nothing Then Throw New InvalidOperationException("Operation is not supported for this type of object.")
        End Sub

        Private Sub StartBuffer(values As Object())
            mBuffer = DirectCast(values.Clone(), Object())
            mDirty = New Boolean(values.Length - 1) {}
        End Sub

        ''' <summary>Writes the Edit or AddNew buffer; the current row then shows what was stored.</summary>
        Public Sub Update(Optional UpdateType As Integer = 1, Optional Force As Boolean = False)
            ' UpdateType and Force are ignored here, unlike DAO, which uses them for batch
            ' updates.
            CheckOpen()
            If mMode = 0 Then Throw New InvalidOperationException("Update or CancelUpdate without AddNew or Edit.")
            Dim file = mDb.File
            Dim cols As New List(Of String)
            Dim args As New List(Of Object)
            For c = 0 To mNames.Count - 1
                If mDirty(c) Then
                    cols.Add("[" & mBase(c) & "]")
                    args.Add(mBuffer(c))
                End If
            Next
            Dim rowId As Long
            If mMode = 1 Then
                rowId = mRowIds(mPos)
                If cols.Count > 0 Then
                    Dim sets As New List(Of String)
                    For i = 0 To cols.Count - 1
                        sets.Add(cols(i) & " = @p" & i)
                    Next
                    args.Add(rowId)
                    If file.Execute("UPDATE [" & mTable & "] SET " & String.Join(", ", sets) & " WHERE _rowid_ = @p" & cols.Count, args) = 0 Then
                        Throw New InvalidOperationException("Record is deleted.")
                    End If
                End If
            Else
                If cols.Count = 0 Then
                    file.Execute("INSERT INTO [" & mTable & "] DEFAULT VALUES")
                Else
                    Dim marks As New List(Of String)
                    For i = 0 To cols.Count - 1
                        marks.Add("@p" & i)
                    Next
                    file.Execute("INSERT INTO [" & mTable & "] (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", marks) & ")", args)
                End If
                Using cmd = file.Command("SELECT last_insert_rowid()", Nothing)
                    rowId = Convert.ToInt64(cmd.ExecuteScalar())
                End Using
                mRowIds.Add(rowId)
                mRows.Add(New Object(mNames.Count - 1) {})
                ' Unlike DAO, which keeps current the record that was current before AddNew, this
                ' stub makes the new row current after Update.
                mPos = mRows.Count - 1
            End If
            mMode = 0
            Reread(rowId)
        End Sub

        Private Sub Reread(rowId As Long)
            Dim row = mRows(mPos)
            Dim cols As New List(Of String)
            For c = 0 To mNames.Count - 1
                cols.Add(If(mBase(c) Is Nothing, "NULL", "[" & mBase(c) & "]"))
            Next
            Using cmd = mDb.File.Command("SELECT " & String.Join(", ", cols) & " FROM [" & mTable & "] WHERE _rowid_ = @p0", New Object() {rowId}),
                  rd = cmd.ExecuteReader()
                If rd.Read() Then
                    Dim values = ReadRow(rd, 0)
                    For c = 0 To values.Length - 1
                        If mBase(c) IsNot Nothing OrElse row(c) Is Nothing Then row(c) = values(c)
                    Next
                End If
            End Using
        End Sub

        ''' <summary>Closes the recordset; closing twice is harmless.</summary>
        Public Sub Close()
            If Not mOpen Then Return
            mOpen = False
            mMode = 0
            mDb.Untrack(Me)
        End Sub

        ' --- used by Field ---

        Friend ReadOnly Property FieldCount As Integer
            Get
                Return mNames.Count
            End Get
        End Property

        Friend Function FieldName(c As Integer) As String
            Return mNames(c)
        End Function

        Friend Function FieldIndex(name As String) As Integer
            Dim i = mNames.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then
                Dim key = JetFunctions.Fold(name)
                i = mNames.FindIndex(Function(n) JetFunctions.Fold(n) = key)
            End If
            If i < 0 Then Throw New ArgumentException("Item not found in this collection.", name)
            Return i
        End Function

        Friend Function FieldType(c As Integer) As Short
            Dim t = mTypes(c).ToUpperInvariant()
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return 8        ' dbDate
            If t.Contains("INT") Then Return 4                                   ' dbLong
            If t.Contains("CHAR") OrElse t.Contains("CLOB") OrElse t.Contains("TEXT") Then Return 10   ' dbText
            If t.Contains("BLOB") Then Return 11                                 ' dbLongBinary
            If t = "" Then Return 10
            Return 7                                                             ' dbDouble
        End Function

        Friend Function GetValue(c As Integer) As Object
            CheckOpen()
            If mMode <> 0 Then Return mBuffer(c)
            CheckCurrent()
            Return mRows(mPos)(c)
        End Function

        Friend Sub SetValue(c As Integer, value As Object)
            CheckOpen()
            If mMode = 0 Then Throw New InvalidOperationException("Update or CancelUpdate without AddNew or Edit.")
            If mBase(c) Is Nothing Then Throw New InvalidOperationException("Field '" & mNames(c) & "' cannot be updated.")
            mBuffer(c) = Coerce(value, mTypes(c))
            mDirty(c) = True
        End Sub

        ''' <summary>A value converted to a column's declared type as Jet converts it; a failed conversion throws.</summary>
        Private Shared Function Coerce(v As Object, decl As String) As Object
            If TypeOf v Is Field Then v = DirectCast(v, Field).Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim t = decl.ToUpperInvariant()
            If t.Contains("DATE") OrElse t.Contains("TIME") Then
                If TypeOf v Is String Then Return CDate(v)
                If TypeOf v Is Date Then Return v
                Return Date.FromOADate(CDbl(v))
            End If
            If t.Contains("INT") Then Return CLng(v)
            If t.Contains("CHAR") OrElse t.Contains("CLOB") OrElse t.Contains("TEXT") Then Return CStr(v)
            If t.Contains("BLOB") OrElse t = "" Then Return v
            If t.Contains("REAL") OrElse t.Contains("FLOA") OrElse t.Contains("DOUB") Then Return CDbl(v)
            Return CDec(v)
        End Function
    End Class

    Public Class Fields
        Private ReadOnly mRs As Recordset
        Private ReadOnly mItems As New List(Of Field)

        Friend Sub New(rs As Recordset)
            mRs = rs
            For c = 0 To rs.FieldCount - 1
                mItems.Add(New Field(rs, c))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        ''' <summary>A field by index, by name, or by the name another Field holds; an unknown name throws.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                While TypeOf Index Is Field
                    Index = DirectCast(Index, Field).Value
                End While
                If TypeOf Index Is String Then Return mItems(mRs.FieldIndex(CStr(Index)))
                Return mItems(CInt(Index))
            End Get
        End Property
    End Class

    ''' <summary>A column of the current record. Its value stands for it where a value is expected.</summary>
    Public Class Field
        Implements IConvertible

        Private ReadOnly mRs As Recordset
        Private ReadOnly mIndex As Integer

        Friend Sub New(rs As Recordset, index As Integer)
            mRs = rs
            mIndex = index
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mRs.FieldName(mIndex)
            End Get
        End Property

        ''' <summary>DAO's data type: 8 date, 10 text, 4 whole number, 7 other number, 11 binary.</summary>
        Public ReadOnly Property [Type] As Short
            Get
                Return mRs.FieldType(mIndex)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return mRs.GetValue(mIndex)
            End Get
            Set(v As Object)
                mRs.SetValue(mIndex, v)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function

        ' --- the value where a plain value is expected (CStr(field), field & "", field = "x") ---

        Private ReadOnly Property Current As IConvertible
            Get
                Dim x = Value
                If TypeOf x Is IConvertible Then Return DirectCast(x, IConvertible)
                Throw New InvalidCastException()
            End Get
        End Property

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Convert.GetTypeCode(Value)
        End Function

        Private Function ToBoolean(provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Current.ToBoolean(provider)
        End Function

        Private Function ToChar(provider As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Current.ToChar(provider)
        End Function

        Private Function ToSByte(provider As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Current.ToSByte(provider)
        End Function

        Private Function ToByte(provider As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Current.ToByte(provider)
        End Function

        Private Function ToInt16(provider As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Current.ToInt16(provider)
        End Function

        Private Function ToUInt16(provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Current.ToUInt16(provider)
        End Function

        Private Function ToInt32(provider As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Current.ToInt32(provider)
        End Function

        Private Function ToUInt32(provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Current.ToUInt32(provider)
        End Function

        Private Function ToInt64(provider As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Current.ToInt64(provider)
        End Function

        Private Function ToUInt64(provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Current.ToUInt64(provider)
        End Function

        Private Function ToSingle(provider As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Current.ToSingle(provider)
        End Function

        Private Function ToDouble(provider As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Current.ToDouble(provider)
        End Function

        Private Function ToDecimal(provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Current.ToDecimal(provider)
        End Function

        Private Function ToDateTime(provider As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Current.ToDateTime(provider)
        End Function

        Private Function ToString1(provider As IFormatProvider) As String Implements IConvertible.ToString
            Return Current.ToString(provider)
        End Function

        Private Function ToType(conversionType As System.Type, provider As IFormatProvider) As Object Implements IConvertible.ToType
            Return Current.ToType(conversionType, provider)
        End Function
    End Class

End Namespace
