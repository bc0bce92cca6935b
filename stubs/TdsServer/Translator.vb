' Stand-in for SQL Server (TDS to SqlClient, work handed to MariaDB): a small tokenizer-based
' rewrite of the T-SQL the program sends into MariaDB SQL ([x], dbo., three-part names, TOP,
' ISNULL, GETDATE, SCOPE_IDENTITY, + on strings, alias = expr, UPDATE..FROM, FORMAT, CAST/CONVERT,
' STUFF, N'..', day-first date text, EXEC proc @a = ..), with parameter values put in as literals.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Public Class TranslateException
    Inherits Exception
    Public Sub New(msg As String)
        MyBase.New(msg)
    End Sub
End Class

Public Class Translation
    Public Sql As String, Proc As String, ProcArgs As Dictionary(Of String, Object)
End Class

Public Module Translator
    ' Kind: W word, Q quoted name, S string (Text holds the value), N number, P @name, O operator
    Public Class Tok
        Public Text As String, Kind As Char, Sp As Boolean
        Public Sub New(text As String, kind As Char, Optional sp As Boolean = True)
            Me.Text = text : Me.Kind = kind : Me.Sp = sp
        End Sub
        Public Function [Is](w As String) As Boolean
            Return (Kind = "W"c OrElse Kind = "O"c) AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
        End Function
        Public ReadOnly Property IsName As Boolean
            Get
                Return Kind = "W"c OrElse Kind = "Q"c
            End Get
        End Property
    End Class

    Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "AND", "OR", "NOT", "IN", "ON", "WHERE", "SELECT", "AS", "THEN", "ELSE", "WHEN", "LIKE", "BY", "SET", "VALUES", "EXISTS", "IS", "FROM", "JOIN", "DISTINCT"}

    Public Function Tokenize(s As String) As List(Of Tok)
        Dim L As New List(Of Tok), i = 0, sp = False
        While i < s.Length
            Dim c = s(i), st = i
            If Char.IsWhiteSpace(c) Then
                sp = True : i += 1 : Continue While
            ElseIf c = "-"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "-"c Then
                While i < s.Length AndAlso s(i) <> vbLf : i += 1 : End While
                sp = True : Continue While
            ElseIf c = "/"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "*"c Then
                Dim e = s.IndexOf("*/", i + 2)
                i = If(e < 0, s.Length, e + 2) : sp = True : Continue While
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < s.Length AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                Do While i < s.Length
                    If s(i) = "'"c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue Do
                        i += 1 : Exit Do
                    End If
                    sb.Append(s(i)) : i += 1
                Loop
                L.Add(New Tok(sb.ToString(), "S"c, sp))
            ElseIf c = "["c OrElse c = """"c OrElse c = "`"c Then
                ' A bracketed name ends at the first ] here, while SQL Server reads ]] inside
                ' brackets as one ] of the name.
                Dim e = s.IndexOf(If(c = "["c, "]"c, c), i + 1)
                If e < 0 Then e = s.Length - 1
                L.Add(New Tok("`" & s.Substring(i + 1, e - i - 1) & "`", "Q"c, sp))
                i = e + 1
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                i += 1
                While i < s.Length AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".Contains(s(i))) : i += 1 : End While
                L.Add(New Tok(s.Substring(st, i - st), If(c = "@"c, "P"c, "W"c), sp))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                L.Add(New Tok(s.Substring(st, i - st), "N"c, sp))
            Else
                Dim two = If(i + 1 < s.Length, s.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" Then i += 2 Else i += 1
                L.Add(New Tok(s.Substring(st, i - st), "O"c, sp))
            End If
            sp = False
        End While
        Return L
    End Function

    Private Function Match(L As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For j = open To L.Count - 1
            If L(j).Text = "(" AndAlso L(j).Kind = "O"c Then d += 1
            If L(j).Text = ")" AndAlso L(j).Kind = "O"c Then d -= 1 : If d = 0 Then Return j
        Next
        Throw New TranslateException("unbalanced parentheses")
    End Function

    Private Function MatchBack(L As List(Of Tok), close As Integer) As Integer
        Dim d = 0
        For j = close To 0 Step -1
            If L(j).Is(")") Then d += 1
            If L(j).Is("(") Then d -= 1 : If d = 0 Then Return j
        Next
        Throw New TranslateException("unbalanced parentheses")
    End Function

    Private Function Toks(ParamArray parts As String()) As List(Of Tok)
        Return parts.Select(Function(p) New Tok(p, If(Char.IsDigit(p(0)), "N"c, If(Char.IsLetter(p(0)), "W"c, "O"c)), p <> "(" AndAlso p <> ")" AndAlso p <> ",")).ToList()
    End Function

    ' Index of the first token of `word` at the depth of `from`, or -1 (also stops at a closing paren).
    Private Function FindAtDepth(L As List(Of Tok), from As Integer, ParamArray words As String()) As Integer
        Dim d = 0
        For j = from To L.Count - 1
            If L(j).Is("(") Then d += 1
            If L(j).Is(")") Then d -= 1 : If d < 0 Then Return -1
            If d = 0 AndAlso words.Any(Function(w) L(j).Is(w)) Then Return j
        Next
        Return -1
    End Function

    Public Function Translate(sql As String, ps As Dictionary(Of String, Object)) As Translation
        Dim L = Tokenize(sql)
        If L.Count > 0 AndAlso (L(0).Is("EXEC") OrElse L(0).Is("EXECUTE")) Then Return ExecText(L, ps)
        Dim i = 0
        While i < L.Count
            Dim t = L(i), nextOpen = i + 1 < L.Count AndAlso L(i + 1).Is("(")
            If t.IsName AndAlso t.Text.Trim("`"c).Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso i + 1 < L.Count AndAlso L(i + 1).Is(".") Then
                If i > 0 AndAlso L(i - 1).Is(".") Then
                    L.RemoveRange(i - 1, 2) : i -= 1
                Else
                    If i + 2 < L.Count Then L(i + 2).Sp = t.Sp
                    L.RemoveRange(i, 2)
                End If
                Continue While
            ElseIf t.Kind = "P"c AndAlso t.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                L.RemoveAt(i) : L.InsertRange(i, Toks("LAST_INSERT_ID", "(", ")"))
            ElseIf t.Kind = "W"c AndAlso nextOpen Then
                Select Case t.Text.ToUpperInvariant()
                    ' MariaDB's IFNULL takes its result type from both arguments, while SQL
                    ' Server's ISNULL returns the type and length of the first, so a longer
                    ' replacement is not cut here.
                    Case "ISNULL" : t.Text = "IFNULL"
                    Case "GETDATE", "SYSDATETIME" : t.Text = "NOW"
                    ' LAST_INSERT_ID gives 0, or an older value of the connection, when no row got
                    ' an identity, where SCOPE_IDENTITY gives NULL.
                    Case "SCOPE_IDENTITY" : t.Text = "LAST_INSERT_ID"
                    ' MariaDB's INSERT returns the string unchanged when the start lies outside
                    ' it, while SQL Server's STUFF returns NULL there.
                    Case "STUFF" : t.Text = "INSERT"
                    ' CHAR_LENGTH counts trailing spaces, while SQL Server's LEN leaves them out:
                    ' 'ab ' gives 3 here, 2 there.
                    Case "LEN" : t.Text = "CHAR_LENGTH"
                    Case "CONVERT" ' CONVERT(type, x) -> CAST(x AS type)
                        Dim close = Match(L, i + 1), comma = FindAtDepth(L, i + 2, ",")
                        Dim type = L.GetRange(i + 2, comma - i - 2)
                        Dim expr = L.GetRange(comma + 1, close - comma - 1)
                        type(0).Sp = True : expr(0).Sp = False
                        L.RemoveRange(i + 2, close - i - 2)
                        L.InsertRange(i + 2, expr.Concat(Toks("AS")).Concat(type))
                        t.Text = "CAST"
                        Continue While
                    Case "CAST"
                        Dim a = FindAtDepth(L, i + 2, "AS")
                        If a > 0 Then CastType(L, a + 1)
                    Case "FORMAT" ' FORMAT(n, '00000') -> LPAD(n, 5, '0')
                        Dim close = Match(L, i + 1)
                        ' LPAD cuts a value longer than the pattern, so 123456 with '00000' gives
                        ' '12345' here, where SQL Server's FORMAT gives '123456'; a pattern that
                        ' is not all zeros stays FORMAT, which in MariaDB takes a count of
                        ' decimals.
                        If L(close - 1).Kind = "S"c AndAlso L(close - 1).Text.Trim("0"c) = "" Then
                            Dim n = L(close - 1).Text.Length
                            L(close - 1) = New Tok(n.ToString(), "N"c)
                            L.InsertRange(close, {New Tok(",", "O"c, False), New Tok("0", "S"c)})
                            t.Text = "LPAD"
                        End If
                End Select
            ElseIf t.Is("TOP") AndAlso i > 0 AndAlso (L(i - 1).Is("SELECT") OrElse L(i - 1).Is("DISTINCT")) Then
                Dim paren = L(i + 1).Is("(")
                Dim n = L(i + If(paren, 2, 1))
                L.RemoveRange(i, If(paren, 4, 2))
                Dim e = FindAtDepth(L, i, ";")
                If e < 0 Then e = FindEnd(L, i)
                L.InsertRange(e, {New Tok("LIMIT", "W"c), n})
                Continue While
            ElseIf t.Is("DELETE") AndAlso i + 1 < L.Count AndAlso L(i + 1).IsName AndAlso Not L(i + 1).Is("FROM") Then
                L.Insert(i + 1, New Tok("FROM", "W"c)) ' DELETE t WHERE .. -> DELETE FROM t WHERE ..
            ElseIf t.Kind = "S"c AndAlso i > 0 AndAlso L(i - 1).Is("=") AndAlso (t.Text.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse t.Text.Equals("false", StringComparison.OrdinalIgnoreCase)) Then
                L(i) = New Tok(If(t.Text.Length = 4, "1", "0"), "N"c)
            End If
            i += 1
        End While
        SelectAliases(L)
        Concats(L)
        UpdateFrom(L)
        Dim sb As New StringBuilder()
        For Each t In L
            If t.Sp AndAlso sb.Length > 0 Then sb.Append(" "c)
            If t.Kind = "S"c Then
                sb.Append(Literal(t.Text, False))
            ElseIf t.Kind = "P"c AndAlso ps.ContainsKey(t.Text.TrimStart("@"c)) Then
                sb.Append(Literal(ps(t.Text.TrimStart("@"c)), False))
            Else
                sb.Append(t.Text)
            End If
        Next
        Return New Translation With {.Sql = sb.ToString()}
    End Function

    ' End of the statement that holds index i: the closing paren around it, or the end.
    Private Function FindEnd(L As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To L.Count - 1
            If L(j).Is("(") Then d += 1
            If L(j).Is(")") Then d -= 1 : If d < 0 Then Return j
        Next
        Return L.Count
    End Function

    Private Sub CastType(L As List(Of Tok), i As Integer)
        Select Case L(i).Text.Trim("`"c).ToUpperInvariant()
            Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR"
                L(i).Text = "CHAR"
                If i + 3 < L.Count AndAlso L(i + 1).Is("(") AndAlso L(i + 2).Is("MAX") Then L.RemoveRange(i + 1, 3)
            Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT" : L(i).Text = "SIGNED"
            ' CAST AS UNSIGNED keeps the number, so 5 stays 5, while SQL Server's CAST AS BIT
            ' turns any nonzero value into 1.
            Case "BIT" : L(i).Text = "UNSIGNED"
            Case "FLOAT", "REAL" : L(i).Text = "DOUBLE"
            Case "MONEY" : L(i).Text = "DECIMAL" : L.InsertRange(i + 1, Toks("(", "19", ",", "4", ")"))
        End Select
    End Sub

    ' SELECT alias = expr, ...  ->  SELECT expr AS alias, ...
    Private Sub SelectAliases(L As List(Of Tok))
        For i = L.Count - 1 To 0 Step -1
            If Not L(i).Is("SELECT") Then Continue For
            Dim items As New List(Of Integer) From {i + 1}
            Dim d = 0, j = i + 1, stopAt = L.Count
            While j < L.Count
                If L(j).Is("(") Then d += 1
                If L(j).Is(")") Then d -= 1 : If d < 0 Then stopAt = j : Exit While
                If d = 0 AndAlso (L(j).Is("FROM") OrElse L(j).Is(";")) Then stopAt = j : Exit While
                If d = 0 AndAlso L(j).Is(",") Then items.Add(j + 1)
                j += 1
            End While
            For k = items.Count - 1 To 0 Step -1
                Dim s = items(k)
                If s < L.Count AndAlso L(s).Is("DISTINCT") Then s += 1
                If s + 1 < stopAt AndAlso L(s).IsName AndAlso L(s + 1).Is("=") Then
                    Dim e = If(k + 1 < items.Count, items(k + 1) - 1, stopAt)
                    Dim aliasTok = L(s)
                    L.InsertRange(e, {New Tok("AS", "W"c), aliasTok})
                    L.RemoveRange(s, 2)
                End If
            Next
        Next
    End Sub

    Private Function TermEnd(L As List(Of Tok), s As Integer) As Integer
        If s >= L.Count Then Throw New TranslateException("expression expected after +")
        If L(s).Is("(") Then Return Match(L, s) + 1
        If Not L(s).IsName Then Return s + 1
        Dim j = s
        While j + 2 < L.Count AndAlso L(j + 1).Is(".") AndAlso L(j + 2).IsName : j += 2 : End While
        If j + 1 < L.Count AndAlso L(j + 1).Is("(") Then Return Match(L, j + 1) + 1
        Return j + 1
    End Function

    Private Function TermStart(L As List(Of Tok), e As Integer) As Integer
        Dim s = e
        If L(e).Is(")") Then
            s = MatchBack(L, e)
            If s > 0 AndAlso L(s - 1).IsName AndAlso Not Keywords.Contains(L(s - 1).Text) Then s -= 1 Else Return s
        End If
        While s >= 2 AndAlso L(s - 1).Is(".") AndAlso L(s - 2).IsName : s -= 2 : End While
        Return s
    End Function

    ' a + 'lit' + b  ->  CONCAT(a, 'lit', b) when a string literal is among the terms.
    Private Sub Concats(L As List(Of Tok))
        Dim i = 1
        While i < L.Count
            If Not L(i).Is("+") Then i += 1 : Continue While
            Dim start = TermStart(L, i - 1)
            Dim terms As New List(Of List(Of Tok)) From {L.GetRange(start, i - start)}
            Dim k = i
            While k < L.Count AndAlso L(k).Is("+")
                Dim te = TermEnd(L, k + 1)
                terms.Add(L.GetRange(k + 1, te - k - 1))
                k = te
            End While
            ' A + chain with no lone string literal keeps +, which MariaDB always treats as
            ' numeric addition, so two string columns joined by + give a number here rather than
            ' SQL Server's concatenation.
            If Not terms.Any(Function(tm) tm.Count = 1 AndAlso tm(0).Kind = "S"c) Then i = k : Continue While
            Dim repl As New List(Of Tok) From {New Tok("CONCAT", "W"c, L(start).Sp), New Tok("(", "O"c, False)}
            For n = 0 To terms.Count - 1
                If n > 0 Then repl.Add(New Tok(",", "O"c, False))
                terms(n)(0).Sp = n > 0
                repl.AddRange(terms(n))
            Next
            repl.Add(New Tok(")", "O"c, False))
            L.RemoveRange(start, k - start)
            L.InsertRange(start, repl)
            i = start + 2
        End While
    End Sub

    ' UPDATE t SET .. FROM t x JOIN .. WHERE ..  ->  UPDATE t x JOIN .. SET .. WHERE ..
    Private Sub UpdateFrom(L As List(Of Tok))
        If L.Count = 0 OrElse Not L(0).Is("UPDATE") Then Return
        Dim setAt = FindAtDepth(L, 1, "SET")
        If setAt < 0 Then Return
        Dim fromAt = FindAtDepth(L, setAt, "FROM")
        If fromAt < 0 Then Return
        Dim whereAt = FindAtDepth(L, fromAt, "WHERE", ";")
        If whereAt < 0 Then whereAt = L.Count
        Dim sets = L.GetRange(setAt, fromAt - setAt), tables = L.GetRange(fromAt + 1, whereAt - fromAt - 1)
        L.RemoveRange(1, whereAt - 1)
        L.InsertRange(1, tables.Concat(sets))
    End Sub

    ' EXEC proc @a = @x, @b = 'lit'  ->  a procedure call with named arguments.
    Private Function ExecText(L As List(Of Tok), ps As Dictionary(Of String, Object)) As Translation
        Dim i = 1, name = ""
        While i < L.Count AndAlso L(i).Kind <> "P"c
            name &= L(i).Text.Trim("`"c) : i += 1
        End While
        Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While i + 2 < L.Count
            Dim v = L(i + 2), val As Object = v.Text
            If v.Kind = "P"c Then
                val = If(ps.ContainsKey(v.Text.TrimStart("@"c)), ps(v.Text.TrimStart("@"c)), Nothing)
            ElseIf v.Kind = "N"c Then
                val = Decimal.Parse(v.Text, CultureInfo.InvariantCulture)
            ElseIf v.Is("NULL") Then
                val = Nothing
            End If
            args(L(i).Text.TrimStart("@"c)) = val
            i += 4
        End While
        Return New Translation With {.Proc = name, .ProcArgs = args}
    End Function

    Private ReadOnly DayFirst As New Regex("^(\d{1,2})[/.-](\d{1,2})[/.-](\d{4})(?:\s+(\d{1,2})[:.](\d{2})(?:[:.](\d{2}))?)?$")
    Private ReadOnly YearDayMonth As New Regex("^(\d{4})/(\d{1,2})/(\d{1,2})$")

    ''' <summary>Day-first date text ('dd/MM/yyyy HH:mm:ss', 'yyyy/dd/MM') as SQL Server reads it under a dmy login, in ISO form.</summary>
    Public Function IsoDate(s As String) As String
        Dim m = DayFirst.Match(s.Trim())
        If m.Success Then
            Dim t = If(m.Groups(4).Success, $" {CInt(m.Groups(4).Value):00}:{m.Groups(5).Value}:{If(m.Groups(6).Success, m.Groups(6).Value, "00")}", "")
            Return $"{m.Groups(3).Value}-{CInt(m.Groups(2).Value):00}-{CInt(m.Groups(1).Value):00}{t}"
        End If
        m = YearDayMonth.Match(s.Trim())
        If m.Success Then Return $"{m.Groups(1).Value}-{CInt(m.Groups(3).Value):00}-{CInt(m.Groups(2).Value):00}"
        Return s
    End Function

    ''' <summary>A value as a MariaDB literal; a table-valued parameter becomes a JSON array of rows.</summary>
    Public Function Literal(v As Object, forProc As Boolean) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
        ' Every string value passes through IsoDate, so text such as '05/03/2024' becomes
        ' '2024-03-05' even when it is not bound for a date column, while SQL Server keeps such a
        ' string as sent.
        If TypeOf v Is String Then Return "'" & IsoDate(CStr(v)).Replace("\", "\\").Replace("'", "''") & "'"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Date Then Return CDate(v).ToString("\'yyyy-MM-dd HH:mm:ss.fff\'", CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return "X'" & Convert.ToHexString(CType(v, Byte())) & "'"
        If TypeOf v Is List(Of Object()) Then
            Dim rows = CType(v, List(Of Object())).Select(Function(r) "[" & String.Join(",", r.Select(AddressOf JsonValue)) & "]")
            Return Literal("[" & String.Join(",", rows) & "]", forProc)
        End If
        If TypeOf v Is Guid OrElse TypeOf v Is TimeSpan Then Return "'" & v.ToString() & "'"
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    Private Function JsonValue(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "null"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf v Is String Then Return System.Text.Json.JsonSerializer.Serialize(IsoDate(CStr(v)))
        If TypeOf v Is Byte() OrElse TypeOf v Is Guid Then Return System.Text.Json.JsonSerializer.Serialize(v.ToString())
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function
End Module
