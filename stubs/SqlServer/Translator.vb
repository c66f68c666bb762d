' SQL Server stand-in: turns the T-SQL the program sends into PostgreSQL. It works on tokens:
' bracketed names, multi-part names, TOP, convert, isnull, dateadd, COLLATE, DELETE without
' FROM, @@trancount, @parameters and OpenDataSource. String '+', getdate(), len() and the other
' SQL Server built-ins are PostgreSQL functions and operators the stand-in creates (Program.vb).
Imports System.Text

Public Class Tok
    Public Kind As Char   ' w word, q quoted name, s string, n number, v @variable, p punctuation, r translated text
    Public Text As String
    Public Spaced As Boolean ' white space or a comment comes before it

    Public Function [Is](word As String) As Boolean
        Return Kind = "w"c AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>The parameters of one batch or RPC, by T-SQL name, and the ones one statement uses, in $n order.</summary>
Public Class SqlArgs
    Public ReadOnly Given As Dictionary(Of String, Object)
    Public ReadOnly Used As New List(Of Object)
    Private ReadOnly index As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(given As Dictionary(Of String, Object))
        Me.Given = If(given, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
    End Sub

    Public Function Ref(name As String) As String
        If Not Given.ContainsKey(name) Then Return name
        If Not index.ContainsKey(name) Then Used.Add(Given(name)) : index(name) = Used.Count
        Return "$" & index(name)
    End Function
End Class

Public Module Translator
    ''' <summary>Reads an Excel sheet as a PostgreSQL row source; set by the session (ExcelSource).</summary>
    Public SheetSource As Func(Of String, String, String)

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim toks As New List(Of Tok), i = 0, n = sql.Length, spaced = False
        While i < n
            Dim c = sql(i), j = i + 1, nx = If(i + 1 < n, sql(i + 1), ControlChars.NullChar), before = toks.Count
            If Char.IsWhiteSpace(c) Then
                ' skipped: tokens are joined with single spaces again
            ElseIf c = "-"c AndAlso nx = "-"c Then
                j = sql.IndexOf(ControlChars.Lf, i) : If j < 0 Then j = n
            ElseIf c = "/"c AndAlso nx = "*"c Then
                j = sql.IndexOf("*/", i + 2) : j = If(j < 0, n, j + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                Dim start = If(c = "'"c, i, i + 1)
                j = start + 1
                Do While j < n
                    If sql(j) = "'"c Then
                        If j + 1 < n AndAlso sql(j + 1) = "'"c Then j += 1 Else Exit Do
                    End If
                    j += 1
                Loop
                j = Math.Min(j + 1, n)
                toks.Add(New Tok With {.Kind = "s"c, .Text = sql.Substring(start, j - start)})
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder
                Do While j < n
                    If sql(j) = close Then
                        If j + 1 < n AndAlso sql(j + 1) = close Then j += 1 Else Exit Do
                    End If
                    sb.Append(sql(j)) : j += 1
                Loop
                j = Math.Min(j + 1, n)
                toks.Add(New Tok With {.Kind = "q"c, .Text = sb.ToString()})
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".IndexOf(sql(j)) >= 0)
                    j += 1
                End While
                Dim t = sql.Substring(i, j - i)
                toks.Add(New Tok With {.Kind = If(t.StartsWith("@") AndAlso Not t.StartsWith("@@"), "v"c, "w"c), .Text = t})
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                    j += 1
                End While
                toks.Add(New Tok With {.Kind = "n"c, .Text = sql.Substring(i, j - i)})
            Else
                Dim two = c & nx
                If two = "<>" OrElse two = "!=" OrElse two = ">=" OrElse two = "<=" OrElse two = "!<" OrElse two = "!>" OrElse two = "::" Then j = i + 2
                toks.Add(New Tok With {.Kind = "p"c, .Text = sql.Substring(i, j - i)})
            End If
            If toks.Count > before Then toks.Last().Spaced = spaced : spaced = False Else spaced = True
            i = Math.Max(j, i + 1)
        End While
        Return toks
    End Function

    ''' <summary>Splits a batch into statements: at ';', and around SET FMTONLY ON/OFF and EXEC,
    ''' which SqlBulkCopy's metadata batch runs together without separators.</summary>
    Public Function SplitStatements(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim all As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        For k = 0 To toks.Count - 1
            Dim t = toks(k)
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            ' Statements are split only at top-level semicolons and before SET FMTONLY or EXEC, so
            ' two other statements with no semicolon between them stay one statement here,
            ' although SQL Server does not need the separator.
            If depth = 0 AndAlso t.Kind = "p"c AndAlso t.Text = ";" Then
                If cur.Count > 0 Then all.Add(cur) : cur = New List(Of Tok)
                Continue For
            End If
            Dim fmt = t.Is("set") AndAlso k + 1 < toks.Count AndAlso toks(k + 1).Is("fmtonly")
            If depth = 0 AndAlso cur.Count > 0 AndAlso (fmt OrElse t.Is("exec") OrElse t.Is("execute")) Then
                all.Add(cur) : cur = New List(Of Tok)
            End If
            cur.Add(t)
            If cur.Count = 3 AndAlso cur(0).Is("set") AndAlso cur(1).Is("fmtonly") Then all.Add(cur) : cur = New List(Of Tok)
        Next
        If cur.Count > 0 Then all.Add(cur)
        Return all
    End Function

    Public Function Quote(name As String) As String
        Return """" & name.ToLowerInvariant().Replace("""", """""") & """"
    End Function

    ''' <summary>First passes over a statement: OpenDataSource(...)...Sheet$ becomes the sheet's rows,
    ''' and every (multi-part) name becomes PostgreSQL text: [x] is "x" in lower case, the owner dbo
    ''' goes, and db.dbo.t, server.db.dbo.t and db..t name table t of schema db.</summary>
    Public Function Names(toks As List(Of Tok)) As List(Of Tok)
        Dim outp As New List(Of Tok), k = 0
        While k < toks.Count
            Dim t = toks(k)
            If t.Is("opendatasource") AndAlso k + 1 < toks.Count AndAlso toks(k + 1).Text = "(" Then
                Dim close = Match(toks, k + 1), j = close + 1
                While j < toks.Count AndAlso toks(j).Text = "." : j += 1 : End While
                Dim source = toks.Skip(k + 2).Where(Function(x) x.Kind = "s"c).Select(Function(x) x.Text).ToList()
                Dim file = source.Last().Trim("'"c).Replace("''", "'")
                file = file.Substring(file.IndexOf("Data Source=", StringComparison.OrdinalIgnoreCase) + 12).Split(";"c)(0)
                outp.Add(New Tok With {.Kind = "r"c, .Text = SheetSource(file, toks(j).Text.TrimEnd("$"c))})
                k = j + 1 : Continue While
            End If
            Dim parts As New List(Of Tok), cur As Tok = Nothing, e = k
            Do While e < toks.Count
                Dim x = toks(e)
                If e > k AndAlso x.Spaced Then Exit Do
                If (x.Kind = "w"c OrElse x.Kind = "q"c) AndAlso cur Is Nothing Then
                    cur = x
                ElseIf x.Kind = "p"c AndAlso x.Text = "." AndAlso (cur IsNot Nothing OrElse e = k OrElse toks(e - 1).Text = ".") Then
                    parts.Add(cur) : cur = Nothing
                Else
                    Exit Do
                End If
                e += 1
            Loop
            parts.Add(cur)
            If cur Is Nothing OrElse (parts.Count = 1 AndAlso cur.Kind = "w"c) Then
                outp.Add(t) : k += 1 : Continue While
            End If
            Dim n = parts.Count, text As String
            If n >= 3 AndAlso (parts(n - 2) Is Nothing OrElse IsDbo(parts(n - 2))) Then
                text = If(parts(n - 3) Is Nothing, "", Part(parts(n - 3)) & ".") & Part(parts(n - 1))
            ElseIf n = 2 AndAlso IsDbo(parts(0)) Then
                text = Part(parts(1))
            Else
                text = String.Join(".", parts.Select(Function(p) If(p Is Nothing, "", Part(p))))
            End If
            outp.Add(New Tok With {.Kind = "r"c, .Text = text})
            k = e
        End While
        Return outp
    End Function

    Private Function IsDbo(t As Tok) As Boolean
        Return t IsNot Nothing AndAlso String.Equals(t.Text, "dbo", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function Part(t As Tok) As String
        Return If(t.Kind = "q"c, Quote(t.Text), t.Text)
    End Function

    ''' <summary>The index of the parenthesis that closes the one at index open.</summary>
    Public Function Match(toks As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For k = open To toks.Count - 1
            If toks(k).Kind = "p"c AndAlso toks(k).Text = "(" Then depth += 1
            If toks(k).Kind = "p"c AndAlso toks(k).Text = ")" Then depth -= 1 : If depth = 0 Then Return k
        Next
        Return toks.Count - 1
    End Function

    ''' <summary>Top-level comma-separated ranges [start, end) between a and b.</summary>
    Public Function SplitArgs(toks As List(Of Tok), a As Integer, b As Integer) As List(Of (Integer, Integer))
        Dim list As New List(Of (Integer, Integer)), depth = 0, start = a
        For k = a To b - 1
            If toks(k).Text = "(" Then depth += 1
            If toks(k).Text = ")" Then depth -= 1
            If depth = 0 AndAlso toks(k).Kind = "p"c AndAlso toks(k).Text = "," Then list.Add((start, k)) : start = k + 1
        Next
        If b > start Then list.Add((start, b))
        Return list
    End Function

    ''' <summary>PostgreSQL text for tokens [a, b) of a statement that went through Names.</summary>
    Public Function Emit(toks As List(Of Tok), a As Integer, b As Integer, args As SqlArgs) As String
        Dim outp As New List(Of String), depth = 0, limits As New Dictionary(Of Integer, String)
        Dim k = a
        While k < b
            Dim x = toks(k), lw = x.Text.ToLowerInvariant()
            Dim nx = If(k + 1 < b, toks(k + 1), New Tok With {.Kind = "p"c, .Text = ""})
            Dim isCall = nx.Text = "(" AndAlso x.Kind = "w"c
            Select Case x.Kind
                Case "v"c : outp.Add(args.Ref(x.Text))
                Case "p"c
                    If x.Text = "(" Then depth += 1
                    If x.Text = ")" Then
                        If limits.ContainsKey(depth) Then outp.Add("LIMIT " & limits(depth)) : limits.Remove(depth)
                        depth -= 1
                    End If
                    outp.Add(x.Text)
                Case "w"c
                    ' Only a TOP that comes right after SELECT or DISTINCT becomes LIMIT: a
                    ' following PERCENT or WITH TIES is emitted as plain words, and TOP in UPDATE,
                    ' DELETE or INSERT passes through unchanged.
                    If lw = "top" AndAlso k > a AndAlso (toks(k - 1).Is("select") OrElse toks(k - 1).Is("distinct")) Then
                        If nx.Text = "(" Then
                            Dim close = Match(toks, k + 1)
                            limits(depth) = Emit(toks, k + 2, close, args) : k = close + 1
                        Else
                            limits(depth) = nx.Text : k += 2
                        End If
                        Continue While
                    ElseIf isCall AndAlso lw = "convert" Then
                        Dim close = Match(toks, k + 1)
                        outp.Add(Convert(toks, k + 2, close, args)) : k = close + 1
                        Continue While
                    ElseIf isCall AndAlso lw = "dateadd" AndAlso k + 2 < b AndAlso toks(k + 2).Kind = "w"c Then
                        outp.Add(lw) : outp.Add("(") : depth += 1
                        outp.Add("'" & toks(k + 2).Text.ToLowerInvariant() & "'") : k += 3
                        Continue While
                    ElseIf lw = "collate" Then
                        k += 2 : Continue While
                    ElseIf isCall AndAlso lw = "isnull" Then
                        ' SQL Server's ISNULL takes the type of its first argument, while coalesce
                        ' settles on a common type of all its arguments, so the result's type or
                        ' length can differ.
                        outp.Add("coalesce")
                    ElseIf lw = "delete" AndAlso Not nx.Is("from") Then
                        outp.Add("DELETE FROM")
                    ElseIf lw = "@@trancount" Then
                        outp.Add("0")
                    Else
                        outp.Add(x.Text)
                    End If
                Case Else : outp.Add(x.Text)
            End Select
            k += 1
        End While
        If limits.ContainsKey(depth) Then outp.Add("LIMIT " & limits(depth))
        Dim sb As New StringBuilder
        For i = 0 To outp.Count - 1
            If i > 0 AndAlso outp(i) <> "." AndAlso outp(i - 1) <> "." Then sb.Append(" "c)
            sb.Append(outp(i))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>convert(type, expr[, style]) as a PostgreSQL CAST; a style goes through
    ''' tsql.convert_style (120: yyyy-mm-dd hh:mi:ss, ...).</summary>
    Private Function Convert(toks As List(Of Tok), a As Integer, close As Integer, args As SqlArgs) As String
        Dim parts = SplitArgs(toks, a, close)
        Dim type = TypeName(toks, parts(0).Item1, parts(0).Item2)
        Dim expr = Emit(toks, parts(1).Item1, parts(1).Item2, args)
        If parts.Count > 2 Then expr = "tsql.convert_style(" & expr & ", " & Emit(toks, parts(2).Item1, parts(2).Item2, args) & ")"
        Return "CAST(" & expr & " AS " & type & ")"
    End Function

    Private Function TypeName(toks As List(Of Tok), a As Integer, b As Integer) As String
        Dim name = toks(a).Text.ToLowerInvariant()
        Dim size = String.Concat(toks.Skip(a + 1).Take(b - a - 1).Select(Function(t) t.Text)).ToLowerInvariant()
        Select Case name
            Case "datetime", "smalldatetime", "datetime2" : Return "timestamp"
            Case "varchar", "nvarchar", "char", "nchar"
                If size = "(max)" Then Return "text"
                Return If(name.EndsWith("char") AndAlso name.Contains("var"), "varchar", "char") & If(size = "", "(30)", size)
            Case Else : Return name & size
        End Select
    End Function
End Module
