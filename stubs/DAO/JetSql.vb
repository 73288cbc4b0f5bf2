' Stand-in for the Jet SQL dialect and its functions (Jet database engine behind DAO): the Jet SQL
' the program sends is rewritten for SQLite, and Jet's functions, Like and text comparison are
' registered as SQLite functions through Mono.Data.Sqlite.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DAO

    Friend Module JetSql

        ''' <summary>
        ''' Rewrites Jet SQL for SQLite: drops "DELETE *" 's star and the PARAMETERS clause, binds [p]
        ''' as @pN, turns double-quoted literals into single-quoted ones, compares literals and
        ''' parameters case- and width-insensitively (COLLATE JET), trims spaces inside [ ], and spells
        ''' table and column names as stored. A single-table SELECT gets the rowid as its first column
        ''' and table names that table; otherwise table is Nothing.
        ''' </summary>
        Friend Function Translate(jet As String, file As DbFile, params As Parameters, ByRef table As String) As String
            file.LoadCatalog()
            Dim t = Tokens(jet)
            Dim out As New List(Of String)
            Dim start = 0
            If Word(t, 0).Equals("PARAMETERS", StringComparison.OrdinalIgnoreCase) Then start = t.IndexOf(";") + 1
            For i = start To t.Count - 1
                Dim s = t(i)
                Dim c = s(0)
                If c = "'"c Then
                    out.Add(s & " COLLATE JET")
                ElseIf c = """"c Then
                    Dim inner = s.Substring(1, Math.Max(s.Length - 2, 0)).Replace("""""", """")
                    out.Add("'" & inner.Replace("'", "''") & "' COLLATE JET")
                ElseIf c = "["c Then
                    Dim name = s.Substring(1, Math.Max(s.Length - 2, 0)).Trim(" "c)
                    Dim p = If(params Is Nothing, -1, params.IndexOf(name))
                    out.Add(If(p >= 0, "@p" & p & " COLLATE JET", "[" & file.Canonical(name) & "]"))
                ElseIf IsWordChar(c) AndAlso Not Char.IsDigit(c) Then
                    Dim p = If(params Is Nothing, -1, params.IndexOf(s))
                    Dim nextTok = Word(t, i + 1)
                    If p >= 0 Then
                        out.Add("@p" & p & " COLLATE JET")
                    ElseIf nextTok = "(" OrElse LastWord(out).Equals("AS", StringComparison.OrdinalIgnoreCase) Then
                        out.Add(s)
                    Else
                        Dim known = file.Canonical(s)
                        out.Add(If(known = s, s, "[" & known & "]"))
                    End If
                ElseIf s = "*" AndAlso LastWord(out).Equals("DELETE", StringComparison.OrdinalIgnoreCase) Then
                    ' Jet's DELETE * FROM
                Else
                    out.Add(s)
                End If
            Next
            table = SingleTable(out, file)
            If table IsNot Nothing Then out.Insert(out.FindIndex(Function(x) Not IsSpace(x)) + 1, " _rowid_,")
            Return String.Join("", out)
        End Function

        ''' <summary>The names a Jet PARAMETERS clause declares, in order.</summary>
        Friend Function ParameterNames(jet As String) As List(Of String)
            Dim names As New List(Of String)
            Dim t = Tokens(jet)
            If Not Word(t, 0).Equals("PARAMETERS", StringComparison.OrdinalIgnoreCase) Then Return names
            Dim expectName = True
            For Each s In t
                If s = ";" Then Exit For
                If IsSpace(s) Then Continue For
                If s = "," Then
                    expectName = True
                ElseIf expectName AndAlso Not s.Equals("PARAMETERS", StringComparison.OrdinalIgnoreCase) Then
                    names.Add(If(s(0) = "["c, s.Substring(1, Math.Max(s.Length - 2, 0)).Trim(" "c), s))
                    expectName = False
                End If
            Next
            Return names
        End Function

        ''' <summary>The table of "SELECT … FROM table [WHERE …] [ORDER BY …]" without aggregates, joins or DISTINCT.</summary>
        Private Function SingleTable(out As List(Of String), file As DbFile) As String
            Dim w = out.FindAll(Function(x) Not IsSpace(x))
            If w.Count < 4 OrElse Not w(0).Equals("SELECT", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Dim depth = 0, from = -1
            For k = 1 To w.Count - 1
                Dim u = w(k).ToUpperInvariant()
                If u = "(" Then depth += 1
                If u = ")" Then depth -= 1
                Select Case u
                    Case "DISTINCT", "JOIN", "GROUP", "UNION", "HAVING" : Return Nothing
                    Case "COUNT", "MAX", "MIN", "SUM", "AVG", "FIRST", "LAST"
                        If k + 1 < w.Count AndAlso w(k + 1) = "(" Then Return Nothing
                    Case "FROM"
                        If depth = 0 AndAlso from < 0 Then from = k
                End Select
            Next
            If from < 0 OrElse from + 1 >= w.Count Then Return Nothing
            If from + 2 < w.Count Then
                Dim after = w(from + 2).ToUpperInvariant()
                If after <> "WHERE" AndAlso after <> "ORDER" AndAlso after <> ";" Then Return Nothing
            End If
            Dim name = w(from + 1)
            If name.StartsWith("[") Then name = name.Substring(1, name.Length - 2)
            If file.Columns(name) Is Nothing Then Return Nothing
            Return name
        End Function

        ''' <summary>Splits SQL into blanks, '…' and "…" literals, […] names, words and single characters.</summary>
        Private Function Tokens(s As String) As List(Of String)
            Dim list As New List(Of String)
            Dim i = 0
            While i < s.Length
                Dim c = s(i)
                Dim j = i + 1
                If IsSpace(c) Then
                    While j < s.Length AndAlso IsSpace(s(j))
                        j += 1
                    End While
                ElseIf c = "'"c OrElse c = """"c Then
                    Do
                        While j < s.Length AndAlso s(j) <> c
                            j += 1
                        End While
                        j += 1
                        If j < s.Length AndAlso s(j) = c Then j += 1 Else Exit Do
                    Loop
                ElseIf c = "["c Then
                    j = s.IndexOf("]"c, i) + 1
                    If j = 0 Then j = s.Length
                ElseIf IsWordChar(c) Then
                    While j < s.Length AndAlso IsWordChar(s(j))
                        j += 1
                    End While
                End If
                j = Math.Min(j, s.Length)
                list.Add(s.Substring(i, j - i))
                i = j
            End While
            Return list
        End Function

        Private Function IsSpace(c As Char) As Boolean
            Return c <= " "c
        End Function

        Private Function IsSpace(s As String) As Boolean
            Return IsSpace(s(0))
        End Function

        ' As in SQLite, every character above ASCII may be part of a name.
        Private Function IsWordChar(c As Char) As Boolean
            Return AscW(c) >= 128 OrElse Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c
        End Function

        ''' <summary>The first non-blank token at or after index k, or "".</summary>
        Private Function Word(t As List(Of String), k As Integer) As String
            For j = k To t.Count - 1
                If Not IsSpace(t(j)) Then Return t(j)
            Next
            Return ""
        End Function

        Private Function LastWord(out As List(Of String)) As String
            For j = out.Count - 1 To 0 Step -1
                If Not IsSpace(out(j)) Then Return out(j)
            Next
            Return ""
        End Function
    End Module

    ''' <summary>Jet's functions and text comparison as SQLite functions, and value conversions.</summary>
    Friend Module JetFunctions
        Private mRegistered As Boolean

        Friend Sub Register()
            If mRegistered Then Return
            For Each f In {GetType(JetCollation), GetType(JetLike), GetType(JetFormat), GetType(JetInt), GetType(JetCInt), GetType(JetMid)}
                SqliteFunction.RegisterFunction(f)
            Next
            mRegistered = True
        End Sub

        ''' <summary>A name or text with width and letter case folded, as Jet compares them.</summary>
        Friend Function Fold(s As String) As String
            Return s.Normalize(NormalizationForm.FormKC).ToUpperInvariant()
        End Function

        Friend Function Number(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            Dim d As Double
            If TypeOf v Is String Then
                If Not Double.TryParse(CStr(v).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return Nothing
                Return d
            End If
            Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
        End Function

        Friend Function Text(v As Object) As String
            If TypeOf v Is Double OrElse TypeOf v Is Single Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
            Return Convert.ToString(v)
        End Function
    End Module

    ' Jet compares text without regard to letter case or character width.
    <SqliteFunction(Name:="JET", FuncType:=FunctionType.Collation)>
    Friend Class JetCollation
        Inherits SqliteFunction
        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Return String.CompareOrdinal(Fold(param1), Fold(param2))
        End Function
    End Class

    ' x Like pattern with Jet's wildcards: * any text, ? one character, # one digit, [list], [!list].
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits SqliteFunction
        Private Shared ReadOnly Patterns As New Dictionary(Of String, Regex)

        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            Dim pattern = Fold(Text(args(0)))
            Dim re As Regex = Nothing
            If Not Patterns.TryGetValue(pattern, re) Then
                Dim sb As New StringBuilder("^")
                Dim i = 0
                While i < pattern.Length
                    Dim c = pattern(i)
                    Select Case c
                        Case "*"c : sb.Append(".*")
                        Case "?"c : sb.Append(".")
                        Case "#"c : sb.Append("[0-9]")
                        Case "["c
                            Dim j = pattern.IndexOf("]"c, i + 1)
                            If j < 0 Then j = pattern.Length
                            Dim body = pattern.Substring(i + 1, Math.Max(j - i - 1, 0))
                            Dim negate = body.StartsWith("!")
                            If negate Then body = body.Substring(1)
                            sb.Append(If(negate, "[^", "[")).Append(body.Replace("\", "\\").Replace("^", "\^").Replace("[", "\[")).Append("]")
                            i = j
                        Case Else : sb.Append(Regex.Escape(c.ToString()))
                    End Select
                    i += 1
                End While
                re = New Regex(sb.Append("$").ToString(), RegexOptions.Singleline)
                Patterns(pattern) = re
            End If
            Return If(re.IsMatch(Fold(Text(args(1)))), 1, 0)
        End Function
    End Class

    ' Format(x, "@@@@"): x as text, right-aligned in as many places as there are @ (overrides SQLite's format()).
    <SqliteFunction(Name:="format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim fmt = Text(args(1))
            If fmt.Trim("@"c) <> "" Then Return Microsoft.VisualBasic.Strings.Format(args(0), fmt)
            Return Text(args(0)).PadLeft(fmt.Length)
        End Function
    End Class

    ' Int(x): the largest whole number not above x; Null (or text that is no number) gives Null.
    <SqliteFunction(Name:="int", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d = Number(args(0))
            If d Is Nothing Then Return DBNull.Value
            Return CLng(Math.Floor(CDbl(d)))
        End Function
    End Class

    ' CInt(x): x rounded to a whole number, halves to even.
    <SqliteFunction(Name:="cint", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d = Number(args(0))
            If d Is Nothing Then Return DBNull.Value
            Return CLng(Math.Round(CDbl(d), MidpointRounding.ToEven))
        End Function
    End Class

    ' Mid(x, start[, length]): characters of x from start (1-based).
    <SqliteFunction(Name:="mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim s = Text(args(0))
            If args.Length < 3 Then Return Microsoft.VisualBasic.Strings.Mid(s, CInt(args(1)))
            Return Microsoft.VisualBasic.Strings.Mid(s, CInt(args(1)), CInt(args(2)))
        End Function
    End Class

End Namespace
