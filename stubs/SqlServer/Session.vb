' SQL Server stand-in: one client connection - login, SQL batches, RPC calls (sp_executesql and
' stored procedures, which are PostgreSQL functions), SqlBulkCopy, attention - bridged to one
' PostgreSQL connection through Npgsql. Also reads Excel sheets for OpenDataSource.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports ExcelDataReader
Imports Npgsql
Imports NpgsqlTypes

Public Class Session
    Private Const DoneTok As Byte = &HFD, DoneProc As Byte = &HFE, DoneInProc As Byte = &HFF
    ' Words that start a statement; any other first word of a batch is a procedure called without EXEC.
    Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "select", "insert", "update", "delete", "truncate", "set", "with", "create", "drop", "alter", "declare",
        "if", "begin", "commit", "rollback", "use", "exec", "execute", "merge", "print", "return", "while", "grant"}
    Private ReadOnly client As TcpClient
    Private ReadOnly source As NpgsqlDataSource
    Private ch As TdsChannel
    Private pg As NpgsqlConnection
    Private database As String = ""
    Private fmtOnly As Boolean
    Private bulkTable As String

    Public Sub New(client As TcpClient, source As NpgsqlDataSource)
        Me.client = client : Me.source = source
    End Sub

    Public Sub Run()
        Try
            ch = New TdsChannel(client.GetStream())
            Do
                Dim type As Byte, reset As Boolean
                Dim data = ch.ReadMessage(type, reset)
                If data Is Nothing Then Exit Do
                ' A reset here restores only the login's search path and clears FMTONLY and any
                ' pending INSERT BULK table, while SQL Server's reset also drops the session's
                ' temporary tables.
                If reset Then Log("reset connection") : UseDatabase(database) : fmtOnly = False : bulkTable = Nothing
                Dim reply As New TdsReply
                Select Case type
                    Case TdsChannel.PreLogin : ch.Send(PreLoginReply())
                    Case TdsChannel.Login7 : Login(data)
                    ' Attention is read only after the previous request has been answered, so it
                    ' is acknowledged without cancelling anything, whereas SQL Server stops a
                    ' statement that is still running.
                    Case TdsChannel.Attention : reply.Done(DoneTok, TdsReply.DoneAttn, 0, 0) : ch.Send(reply.ToArray())
                    Case TdsChannel.SqlBatch : Guarded(reply, DoneTok, Sub() Batch(Encoding.Unicode.GetString(data, HeadersLength(data), data.Length - HeadersLength(data)), Nothing, reply, DoneTok))
                    Case TdsChannel.Rpc : Guarded(reply, DoneProc, Sub() Rpc(data, reply))
                    Case TdsChannel.BulkLoad : Guarded(reply, DoneTok, Sub() BulkLoad(data, reply))
                    Case Else : reply.Error("Unsupported TDS message type " & type) : reply.Done(DoneTok, TdsReply.DoneError, 0, 0) : ch.Send(reply.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.WriteLine("SQL Server stand-in: " & ex.ToString())
        Finally
            pg?.Dispose() : client.Close()
        End Try
    End Sub

    ''' <summary>Runs one request; an error (PostgreSQL's or the stand-in's) becomes an ERROR token.</summary>
    Private Sub Guarded(reply As TdsReply, doneToken As Byte, work As Action)
        Try
            work()
            ' The return status is always 0 here, where SQL Server sends the value the procedure's
            ' RETURN gives.
            If doneToken = DoneProc Then reply.ReturnStatus(0)
            If doneToken = DoneProc OrElse Not reply.HasDone Then reply.Done(doneToken, 0, 0, 0)
        Catch ex As Exception
            Dim pgEx = TryCast(ex, PostgresException)
            Log("  error: " & ex.Message)
            reply.Error(If(pgEx IsNot Nothing, pgEx.MessageText, ex.Message))
            reply.Done(doneToken, TdsReply.DoneError, 0, 0)
        End Try
        ch.Send(reply.ToArray())
    End Sub

    Private Shared Function HeadersLength(data As Byte()) As Integer
        Return If(data.Length >= 4, BitConverter.ToInt32(data, 0), 0)
    End Function

    Private Function PreLoginReply() As Byte()
        ' VERSION, ENCRYPTION (2 = not supported: LOGIN7 and all after it come in clear), INSTOPT, THREADID, MARS
        Dim opts = {(0, New Byte() {15, 0, 7, &HD0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (3, New Byte() {}), (4, New Byte() {0})}
        Dim head As New List(Of Byte), body As New List(Of Byte), offset = opts.Length * 5 + 1
        For Each o In opts
            head.AddRange({CByte(o.Item1), CByte(offset >> 8), CByte(offset And 255), 0, CByte(o.Item2.Length)})
            body.AddRange(o.Item2) : offset += o.Item2.Length
        Next
        head.Add(&HFF)
        Return head.Concat(body).ToArray()
    End Function

    ''' <summary>
    ''' Only the packet size and the database are read from LOGIN7, so user name and password are
    ''' never checked, where SQL Server refuses a login it cannot verify.
    ''' </summary>
    Private Sub Login(data As Byte())
        Dim size = BitConverter.ToInt32(data, 8)
        database = Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, 68), 2 * BitConverter.ToUInt16(data, 70))
        pg = source.OpenConnection()
        UseDatabase(database)
        If size < 512 OrElse size > 32767 Then size = 4096
        Dim reply As New TdsReply
        reply.EnvChange(1, If(database = "", "master", database), "master")
        reply.CollationChange()
        reply.EnvChange(2, "us_english", "")
        reply.LoginAck()
        reply.EnvChange(4, size.ToString(), "4096")
        reply.Done(DoneTok, 0, 0, 0)
        ch.Send(reply.ToArray())
        ch.PacketSize = size
        Log("login: database " & database)
    End Sub

    ''' <summary>A database name is a schema searched before public (then the built-ins in tsql).</summary>
    Private Sub UseDatabase(name As String)
        ' USE of a name with no such schema still succeeds, since PostgreSQL accepts schemas that
        ' do not exist in search_path, where SQL Server raises an error for an unknown database.
        If pg Is Nothing Then Return
        Dim path = If(name = "", "", Translator.Quote(name) & ", ") & "public, tsql"
        Using cmd As New NpgsqlCommand("SET search_path TO " & path, pg) : cmd.ExecuteNonQuery() : End Using
    End Sub

    ' ---- SQL batches -------------------------------------------------------------------------

    ''' <summary>Runs the statements of a T-SQL batch (or of sp_executesql, or the text a dynamic-SQL procedure hands back).</summary>
    Private Sub Batch(sql As String, given As Dictionary(Of String, Object), reply As TdsReply, doneToken As Byte)
        Log("T-SQL: " & sql)
        Dim first = True
        For Each stmt In Translator.SplitStatements(Translator.Tokenize(sql))
            Statement(stmt, given, reply, doneToken, first)
            first = False
        Next
    End Sub

    Private Sub Statement(raw As List(Of Tok), given As Dictionary(Of String, Object), reply As TdsReply, doneToken As Byte, firstInBatch As Boolean)
        Dim w0 = raw(0).Text.ToLowerInvariant(), args As New SqlArgs(given)
        ' Every SET but FMTONLY is accepted and ignored, so options such as NOCOUNT or DATEFORMAT
        ' that SQL Server would apply have no effect here, and row counts are still sent.
        If raw(0).Is("set") Then
            If raw.Count > 2 AndAlso raw(1).Is("fmtonly") Then fmtOnly = raw(2).Is("on")
            Return
        End If
        Dim toks = Translator.Names(raw)
        If raw(0).Is("use") Then
            Dim name = toks(1).Text.Trim(""""c)
            UseDatabase(name) ' until the pooled connection is reset to the login's database
            reply.EnvChange(1, name, database)
        ElseIf raw(0).Is("insert") AndAlso raw.Count > 1 AndAlso raw(1).Is("bulk") Then
            ' insert bulk <table> ([col] type, ...): the rows follow in a bulk-load message.
            bulkTable = toks(2).Text
            reply.Done(doneToken, 0, 0, 0)
        ElseIf w0 = "exec" OrElse w0 = "execute" OrElse (firstInBatch AndAlso raw(0).Kind <> "q"c AndAlso Not Keywords.Contains(w0)) Then
            Dim start = If(w0.StartsWith("exec"), 1, 0)
            Dim calls As New List(Of (String, String))
            For Each a In Translator.SplitArgs(toks, start + 1, toks.Count)
                Dim b = a.Item2
                If b - 1 > a.Item1 AndAlso (toks(b - 1).Is("output") OrElse toks(b - 1).Is("out")) Then b -= 1
                If b - a.Item1 > 2 AndAlso toks(a.Item1).Kind = "v"c AndAlso toks(a.Item1 + 1).Text = "=" Then
                    calls.Add((toks(a.Item1).Text.Substring(1), Translator.Emit(toks, a.Item1 + 2, b, args)))
                Else
                    calls.Add((Nothing, Translator.Emit(toks, a.Item1, b, args)))
                End If
            Next
            CallProcedure(toks(start).Text, calls, args, reply, doneToken)
        Else
            Dim sql = Translator.Emit(toks, 0, toks.Count, args)
            Dim curCmd = If(w0 = "insert", &HC3, If(w0 = "update", &HC5, If(w0 = "delete", &HC4, &HC1)))
            Execute(sql, args.Used, reply, doneToken, curCmd)
        End If
    End Sub

    ''' <summary>Runs one PostgreSQL statement and sends its rows, or its row count.</summary>
    Private Sub Execute(sql As String, values As List(Of Object), reply As TdsReply, doneToken As Byte, curCmd As Integer)
        Log("  PostgreSQL: " & sql)
        Using cmd = Command(sql, values), rd = cmd.ExecuteReader(If(fmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default))
            Do
                If rd.FieldCount > 0 Then
                    SendRows(rd, reply, doneToken)
                ElseIf Not fmtOnly Then
                    Dim n = rd.RecordsAffected
                    reply.Done(doneToken, If(n >= 0 AndAlso curCmd <> &HC1, TdsReply.DoneCount, 0), curCmd, Math.Max(n, 0))
                End If
            Loop While rd.NextResult()
        End Using
    End Sub

    ''' <summary>A command whose parameters go untyped, so PostgreSQL reads each as a literal would be
    ''' read in its place (a string compares as citext with a citext column, '2024-01-31' is a date, ...).</summary>
    Private Function Command(sql As String, values As List(Of Object)) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, pg) With {.CommandTimeout = 0}
        For Each v In values
            If TypeOf v Is Byte() Then
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = v, .NpgsqlDbType = NpgsqlDbType.Bytea})
            Else
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = If(v Is Nothing, DBNull.Value, CObj(Literal(v))), .NpgsqlDbType = NpgsqlDbType.Unknown})
            End If
        Next
        Return cmd
    End Function

    Private Shared Function Literal(v As Object) As String
        Select Case True
            Case TypeOf v Is Boolean : Return If(CBool(v), "1", "0") ' reads as a boolean and as a number
            Case TypeOf v Is DateTime : Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
            Case TypeOf v Is DateTimeOffset : Return CType(v, DateTimeOffset).ToString("yyyy-MM-dd HH:mm:ss.fffffffzzz", CultureInfo.InvariantCulture)
            Case TypeOf v Is Double : Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            Case TypeOf v Is Single : Return CSng(v).ToString("R", CultureInfo.InvariantCulture)
            Case Else : Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Select
    End Function

    ''' <summary>Sends one result set. Rows are read first so that string sizes and decimal scales fit them.</summary>
    Private Sub SendRows(rd As NpgsqlDataReader, reply As TdsReply, doneToken As Byte)
        Dim cols As New List(Of TdsColumn), rows As New List(Of Object())
        Dim schema = If(fmtOnly, rd.GetColumnSchema(), Nothing)
        For i = 0 To rd.FieldCount - 1
            ' Each column gets one of a few TDS types chosen from the .NET value type, and strings
            ' and anything unmatched go out as nvarchar whatever the PostgreSQL column type is,
            ' where SQL Server gives each column's declared type.
            Dim t = rd.GetFieldType(i), c As New TdsColumn With {.Name = rd.GetName(i), .Type = TdsReply.NVarChar, .Size = 8000}
            If c.Name = "?column?" Then c.Name = ""
            Select Case True
                Case t Is GetType(Integer) : c.Type = TdsReply.IntN : c.Size = 4
                Case t Is GetType(Long) : c.Type = TdsReply.IntN : c.Size = 8
                Case t Is GetType(Short) : c.Type = TdsReply.IntN : c.Size = 2
                Case t Is GetType(Byte) : c.Type = TdsReply.IntN : c.Size = 1
                Case t Is GetType(Boolean) : c.Type = TdsReply.BitN : c.Size = 1
                Case t Is GetType(Double) : c.Type = TdsReply.FltN : c.Size = 8
                Case t Is GetType(Single) : c.Type = TdsReply.FltN : c.Size = 4
                Case t Is GetType(Decimal) : c.Type = TdsReply.DecimalN
                ' Dates, timestamps and timestamps with offset all go out as the 8-byte datetime
                ' type, where SQL Server reports date, datetime2 or datetimeoffset as such.
                Case t Is GetType(DateTime), t Is GetType(DateTimeOffset), t Is GetType(DateOnly) : c.Type = TdsReply.DateTimeN : c.Size = 8
                Case t Is GetType(Byte()) : c.Type = TdsReply.VarBinary
            End Select
            If schema IsNot Nothing Then
                c.Identity = schema(i).IsIdentity.GetValueOrDefault() OrElse schema(i).IsAutoIncrement.GetValueOrDefault()
                c.Scale = CByte(Math.Min(38, schema(i).NumericScale.GetValueOrDefault()))
            End If
            cols.Add(c)
        Next
        While Not fmtOnly AndAlso rd.Read()
            Dim vals(cols.Count - 1) As Object
            For i = 0 To cols.Count - 1
                Dim v = rd.GetValue(i), c = cols(i)
                If TypeOf v Is DBNull Then v = Nothing
                If TypeOf v Is DateOnly Then v = CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
                If v IsNot Nothing AndAlso c.Type = TdsReply.NVarChar Then
                    v = If(TypeOf v Is TimeSpan, CType(v, TimeSpan).ToString("c"), Convert.ToString(v, CultureInfo.InvariantCulture))
                    If CStr(v).Length > 4000 Then c.Size = &HFFFF
                ElseIf v IsNot Nothing AndAlso c.Type = TdsReply.VarBinary AndAlso CType(v, Byte()).Length > 8000 Then
                    c.Size = &HFFFF
                ElseIf v IsNot Nothing AndAlso c.Type = TdsReply.DecimalN Then
                    c.Scale = CByte(Math.Max(c.Scale, (Decimal.GetBits(CDec(v))(3) >> 16) And 255))
                End If
                vals(i) = v
            Next
            rows.Add(vals)
        End While
        reply.ColMetadata(cols)
        For Each r In rows : reply.Row(r) : Next
        reply.Done(doneToken, TdsReply.DoneCount, &HC1, rows.Count)
    End Sub

    ' ---- RPC: sp_executesql and stored procedures ---------------------------------------------

    Private Sub Rpc(data As Byte(), reply As TdsReply)
        Dim r As New BinaryReader(New MemoryStream(data), Encoding.Unicode)
        r.BaseStream.Position = HeadersLength(data)
        Do While r.BaseStream.Position < data.Length
            Dim nameLen = r.ReadUInt16(), procId = 0, name As String = Nothing
            If nameLen = &HFFFF Then procId = r.ReadUInt16() Else name = New String(r.ReadChars(nameLen))
            r.ReadUInt16() ' option flags
            Dim values As New List(Of (String, Object))
            Do While r.BaseStream.Position < data.Length
                Dim b = data(CInt(r.BaseStream.Position))
                If b = &HFF OrElse b = &HFE OrElse b = &H80 Then r.ReadByte() : Exit Do
                Dim pname = New String(r.ReadChars(r.ReadByte()))
                r.ReadByte() ' status flags (output parameters are not sent back)
                Dim t = TdsType.Read(r)
                values.Add((pname, t.ReadValue(r)))
            Loop
            If procId = 10 OrElse (name IsNot Nothing AndAlso name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) Then
                Dim given As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each v In values.Skip(2) : given(v.Item1) = v.Item2 : Next
                Batch(CStr(values(0).Item2), given, reply, DoneInProc)
            ElseIf name IsNot Nothing Then
                Log("RPC: " & name & "(" & String.Join(", ", values.Select(Function(v) v.Item1 & "=" & Convert.ToString(v.Item2))) & ")")
                ' An unnamed parameter is passed by position under a made-up name.
                Dim keys = values.Select(Function(v, i) If(v.Item1 = "", "@" & i, v.Item1)).ToList()
                Dim args As New SqlArgs(keys.Select(Function(k, i) (k, values(i).Item2)).ToDictionary(Function(p) p.k, Function(p) p.Item2, StringComparer.OrdinalIgnoreCase))
                Dim calls = keys.Select(Function(k, i) (If(values(i).Item1 = "", Nothing, k.Substring(1)), args.Ref(k))).ToList()
                Dim procName = Translator.Names(Translator.Tokenize(name))(0).Text
                CallProcedure(procName, calls, args, reply, DoneInProc)
            Else
                ' Procedures called by number are refused except sp_executesql, while SQL Server
                ' also runs others such as sp_prepare and sp_execute this way.
                Throw New TdsFault("RPC procedure id " & procId & " is not supported.")
            End If
        Loop
    End Sub

    ''' <summary>Calls a procedure: the PostgreSQL function of that name (case-insensitive, in the search
    ''' path, or in the schema a qualified name gives), with named arguments matched case-insensitively
    ''' to its parameter names so that left-out ones take their defaults. A void function answers
    ''' without a result set; a function whose one column is exec_tsql hands back T-SQL to run.</summary>
    Private Sub CallProcedure(name As String, calls As List(Of (String, String)), args As SqlArgs, reply As TdsReply, doneToken As Byte)
        Dim schema = "", dot = name.LastIndexOf("."c)
        If dot >= 0 Then schema = name.Substring(0, dot).Trim(""""c) : name = name.Substring(dot + 1)
        name = name.Trim(""""c)
        Dim found As String = Nothing, isVoid = False, argNames As String() = Nothing
        Using cmd As New NpgsqlCommand("SELECT quote_ident(n.nspname) || '.' || quote_ident(p.proname), p.prorettype = 'void'::regtype,
              coalesce((SELECT array_agg(a.n ORDER BY a.o) FROM unnest(p.proargnames, p.proargmodes) WITH ORDINALITY a(n, m, o)
                        WHERE a.m IS NULL OR a.m IN ('i', 'b', 'v')), '{}')
            FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
            WHERE lower(p.proname) = lower($1) AND (CASE WHEN $2 = '' THEN n.nspname = ANY (current_schemas(false)) ELSE lower(n.nspname) = lower($2) END)
            ORDER BY array_position(current_schemas(false), n.nspname) NULLS LAST LIMIT 1", pg)
            cmd.Parameters.AddWithValue(name) : cmd.Parameters.AddWithValue(schema)
            Using rd = cmd.ExecuteReader()
                If rd.Read() Then found = rd.GetString(0) : isVoid = rd.GetBoolean(1) : argNames = CType(rd.GetValue(2), String())
            End Using
        End Using
        If found Is Nothing Then Throw New TdsFault("Could not find stored procedure '" & name & "'.")
        Dim list As New List(Of String)
        For Each c In calls
            If c.Item1 Is Nothing Then list.Add(c.Item2) : Continue For
            Dim pname = argNames.FirstOrDefault(Function(a) String.Equals(a, c.Item1, StringComparison.OrdinalIgnoreCase))
            list.Add("""" & If(pname, c.Item1.ToLowerInvariant()).Replace("""", """""") & """ => " & c.Item2)
        Next
        Dim callSql = found & "(" & String.Join(", ", list) & ")"
        If isVoid Then
            Log("  PostgreSQL: SELECT " & callSql)
            Using cmd = Command("SELECT " & callSql, args.Used) : cmd.ExecuteNonQuery() : End Using
            Return
        End If
        Dim dynamic As New List(Of String)
        Log("  PostgreSQL: SELECT * FROM " & callSql)
        Using cmd = Command("SELECT * FROM " & callSql, args.Used), rd = cmd.ExecuteReader()
            If rd.FieldCount = 1 AndAlso rd.GetName(0) = "exec_tsql" Then
                While rd.Read() : dynamic.Add(If(rd.IsDBNull(0), "", rd.GetString(0))) : End While
            Else
                SendRows(rd, reply, doneToken)
            End If
        End Using
        For Each sql In dynamic
            Batch(sql, Nothing, reply, doneToken)
        Next
    End Sub

    ' ---- SqlBulkCopy ------------------------------------------------------------------------

    ''' <summary>The bulk-load message: COLMETADATA, then ROW tokens, then DONE. Each row is inserted
    ''' into the table named by the preceding "insert bulk", column by column.</summary>
    Private Sub BulkLoad(data As Byte(), reply As TdsReply)
        If bulkTable Is Nothing Then Throw New TdsFault("Bulk load without INSERT BULK.")
        Dim r As New BinaryReader(New MemoryStream(data), Encoding.Unicode)
        Dim types As New List(Of TdsType), names As New List(Of String), count = 0
        Using tx = pg.BeginTransaction()
            Do While r.BaseStream.Position < data.Length
                Dim token = r.ReadByte()
                If token = &H81 Then
                    Dim n = r.ReadUInt16()
                    For i = 1 To n
                        r.ReadUInt32() : r.ReadUInt16() ' user type, flags
                        Dim t = TdsType.Read(r)
                        ' Text, ntext and image columns are refused in a bulk load, though SQL
                        ' Server accepts them.
                        If t.Type = &H22 OrElse t.Type = &H23 OrElse t.Type = &H63 Then Throw New TdsFault("text/ntext/image columns are not supported in bulk loads.")
                        types.Add(t) : names.Add(Translator.Quote(New String(r.ReadChars(r.ReadByte()))))
                    Next
                ElseIf token = &HD1 Then
                    Dim values = types.Select(Function(t) t.ReadValue(r)).ToList()
                    Dim placeholders = String.Join(", ", Enumerable.Range(1, types.Count).Select(Function(i) "$" & i))
                    Using cmd = Command("INSERT INTO " & bulkTable & " (" & String.Join(", ", names) & ") VALUES (" & placeholders & ")", values)
                        cmd.Transaction = tx
                        cmd.ExecuteNonQuery() : count += 1
                    End Using

                Else
                    Exit Do ' DONE
                End If
            Loop
            tx.Commit()
        End Using
        Log("bulk load: " & count & " rows into " & bulkTable)
        bulkTable = Nothing
        reply.Done(DoneTok, TdsReply.DoneCount, &HF0, count)
    End Sub

    ' ---- OpenDataSource --------------------------------------------------------------------

    ''' <summary>The rows of one sheet of an .xls or .xlsx workbook as a PostgreSQL row source:
    ''' (VALUES ...) AS "sheet$"("first row's names"), numbers as float8, dates as timestamp, booleans
    ''' as boolean, the rest as text.</summary>
    Public Shared Function ExcelRows(path As String, sheet As String) As String
        If Not File.Exists(path) Then path = path.Replace("\"c, "/"c)
        Dim header As New List(Of String), rows As New List(Of Object())
        Using fs = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), rd = ExcelReaderFactory.CreateReader(fs)
            Do
                If Not String.Equals(rd.Name, sheet, StringComparison.OrdinalIgnoreCase) Then Continue Do
                While rd.Read()
                    If header.Count = 0 Then
                        For i = 0 To rd.FieldCount - 1
                            Dim h = Convert.ToString(rd.GetValue(i))
                            If h = "" Then Exit For
                            header.Add(h)
                        Next
                    Else
                        Dim vals(header.Count - 1) As Object
                        For i = 0 To Math.Min(header.Count, rd.FieldCount) - 1 : vals(i) = rd.GetValue(i) : Next
                        If vals.Any(Function(v) v IsNot Nothing AndAlso Convert.ToString(v) <> "") Then rows.Add(vals)
                    End If
                End While
                Exit Do
            Loop While rd.NextResult()
        End Using
        If header.Count = 0 Then Throw New TdsFault("Sheet " & sheet & "$ not found or empty in " & path)
        Dim types = header.Select(Function(h, i)
                                      Dim present = rows.Select(Function(r) r(i)).Where(Function(v) v IsNot Nothing).ToList()
                                      If present.Count > 0 AndAlso present.All(Function(v) TypeOf v Is Double) Then Return "float8"
                                      If present.Count > 0 AndAlso present.All(Function(v) TypeOf v Is DateTime) Then Return "timestamp"
                                      If present.Count > 0 AndAlso present.All(Function(v) TypeOf v Is Boolean) Then Return "boolean"
                                      Return "text"
                                  End Function).ToList()
        Dim values = rows.Select(Function(r) "(" & String.Join(", ", r.Select(Function(v, i) If(v Is Nothing, "NULL", "'" & Literal(v).Replace("'", "''") & "'") & "::" & types(i))) & ")")
        Dim body = If(rows.Count > 0, "VALUES " & String.Join(", ", values), "SELECT " & String.Join(", ", types.Select(Function(t) "NULL::" & t)) & " WHERE false")
        Return "(" & body & ") AS " & Translator.Quote(sheet & "$") & "(" & String.Join(", ", header.Select(Function(h) Translator.Quote(h.Trim()))) & ")"
    End Function
End Class

''' <summary>An error the stand-in itself reports to the client.</summary>
Public Class TdsFault
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
