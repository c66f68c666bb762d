' SQL Server stand-in: listens on 127.0.0.1 for Mono's SqlClient (TDS) and hands each statement on
' to PostgreSQL through Npgsql. At start it creates, in the PostgreSQL database, the SQL Server
' built-ins the program's T-SQL uses (schema tsql), the catalog views sys.tables/objects/views,
' and the citext extension.
'   dotnet SqlServer.dll [--port 1433] [--pg "Host=127.0.0.1;Port=5433;Username=postgres;Database=quaravik"] [--verbose]
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Npgsql

Module Program
    Public Verbose As Boolean

    Sub Main(args As String())
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim port = 1433, pg = "Host=127.0.0.1;Port=5433;Username=postgres;Database=quaravik"
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--pg" : i += 1 : pg = args(i)
                Case "--verbose" : Verbose = True
            End Select
        Next
        Dim csb As New NpgsqlConnectionStringBuilder(pg)
        If csb.Timezone Is Nothing Then csb.Timezone = TimeZoneInfo.Local.Id
        ' The built-ins go in through a connection of their own, so that the data source loads the
        ' database's types (citext among them) only when the first client logs in.
        Using conn As New NpgsqlConnection(csb.ConnectionString & ";Pooling=false"), cmd As New NpgsqlCommand(BuiltinsSql, conn)
            conn.Open() : cmd.ExecuteNonQuery()
        End Using
        Dim source = NpgsqlDataSource.Create(csb.ConnectionString)
        Translator.SheetSource = AddressOf Session.ExcelRows
        ' Listens on the loopback address only, unlike a SQL Server instance, which can take TCP
        ' clients from other machines.
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", PostgreSQL " & csb.Host & ":" & csb.Port & "/" & csb.Database)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New Session(client, source).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Public Sub Log(text As String)
        If Verbose Then Console.WriteLine(Now.ToString("HH:mm:ss.fff ") & text)
    End Sub

    ''' <summary>SQL Server built-ins, created (or replaced) at every start.</summary>
    Private Const BuiltinsSql As String = "
CREATE EXTENSION IF NOT EXISTS citext;
CREATE SCHEMA IF NOT EXISTS tsql;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE FUNCTION tsql.getdate() RETURNS timestamp LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)';
CREATE OR REPLACE FUNCTION tsql.sysdatetimeoffset() RETURNS timestamptz LANGUAGE sql STABLE AS 'SELECT now()';
CREATE OR REPLACE FUNCTION tsql.switchoffset(t timestamptz, tz text) RETURNS timestamp LANGUAGE sql IMMUTABLE
  AS 'SELECT t AT TIME ZONE tz::interval';
CREATE OR REPLACE FUNCTION tsql.len(s text) RETURNS int LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim(s))';
CREATE OR REPLACE FUNCTION tsql.dateadd(part text, n float8, d timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$
  SELECT d + trunc(n) * CASE WHEN part IN ('year', 'yy', 'yyyy') THEN interval '1 year'
    WHEN part IN ('quarter', 'qq', 'q') THEN interval '3 months' WHEN part IN ('month', 'mm', 'm') THEN interval '1 month'
    WHEN part IN ('week', 'wk', 'ww') THEN interval '1 week' WHEN part IN ('hour', 'hh') THEN interval '1 hour'
    WHEN part IN ('minute', 'mi', 'n') THEN interval '1 minute' WHEN part IN ('second', 'ss', 's') THEN interval '1 second'
    WHEN part IN ('millisecond', 'ms') THEN interval '1 millisecond' ELSE interval '1 day' END $$;
CREATE OR REPLACE FUNCTION tsql.convert_style(d timestamp, style int) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT to_char(d, CASE style WHEN 120 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 20 THEN 'YYYY-MM-DD HH24:MI:SS'
    WHEN 121 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 23 THEN 'YYYY-MM-DD' WHEN 103 THEN 'DD/MM/YYYY'
    WHEN 101 THEN 'MM/DD/YYYY' WHEN 112 THEN 'YYYYMMDD' ELSE 'Mon DD YYYY HH12:MIAM' END) $$;
CREATE OR REPLACE FUNCTION tsql.convert_style(s text, style int) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT s';
CREATE OR REPLACE FUNCTION tsql.concat(a text, b text) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS 'SELECT (a || b)::citext';
CREATE OR REPLACE FUNCTION tsql.add_days(d timestamp, n int) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT d + n * interval ''1 day''';
CREATE OR REPLACE FUNCTION tsql.sub_days(d timestamp, n int) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT d - n * interval ''1 day''';
CREATE OR REPLACE FUNCTION tsql.bit_eq(b boolean, n int) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT b = (n <> 0)';
CREATE OR REPLACE FUNCTION tsql.bit_ne(b boolean, n int) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT b <> (n <> 0)';
DO $$ BEGIN
  BEGIN CREATE OPERATOR tsql.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql.concat); EXCEPTION WHEN duplicate_function THEN NULL; END;
  BEGIN CREATE OPERATOR tsql.+ (LEFTARG = timestamp, RIGHTARG = int, FUNCTION = tsql.add_days); EXCEPTION WHEN duplicate_function THEN NULL; END;
  BEGIN CREATE OPERATOR tsql.- (LEFTARG = timestamp, RIGHTARG = int, FUNCTION = tsql.sub_days); EXCEPTION WHEN duplicate_function THEN NULL; END;
  BEGIN CREATE OPERATOR tsql.= (LEFTARG = boolean, RIGHTARG = int, FUNCTION = tsql.bit_eq); EXCEPTION WHEN duplicate_function THEN NULL; END;
  BEGIN CREATE OPERATOR tsql.<> (LEFTARG = boolean, RIGHTARG = int, FUNCTION = tsql.bit_ne); EXCEPTION WHEN duplicate_function THEN NULL; END;

END $$;
CREATE OR REPLACE FUNCTION tsql.sp_tablecollations_100(object text)
  RETURNS TABLE(colid int, name text, tds_collation bytea, collation_name text) LANGUAGE sql STABLE AS $$
  SELECT a.attnum::int, a.attname::text, NULL::bytea, CASE WHEN t.typcategory = 'S' THEN 'SQL_Latin1_General_CP1_CI_AS' END
  FROM pg_attribute a JOIN pg_type t ON t.oid = a.atttypid
  WHERE a.attrelid = to_regclass(regexp_replace(lower(replace(replace(object, '[', ''), ']', '')), '(^|\.)dbo\.', '\1'))
    AND a.attnum > 0 AND NOT a.attisdropped ORDER BY a.attnum $$;
CREATE OR REPLACE VIEW sys.tables AS
  SELECT c.relname::citext AS name, c.oid::int AS object_id, n.nspname::citext AS schema_name, 'U'::text AS type
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
  WHERE c.relkind IN ('r', 'p') AND n.nspname = ANY (current_schemas(false));
CREATE OR REPLACE VIEW sys.views AS
  SELECT c.relname::citext AS name, c.oid::int AS object_id, n.nspname::citext AS schema_name, 'V'::text AS type
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
  WHERE c.relkind IN ('v', 'm') AND n.nspname = ANY (current_schemas(false));
CREATE OR REPLACE VIEW sys.objects AS
  SELECT * FROM sys.tables UNION ALL SELECT * FROM sys.views UNION ALL
  SELECT p.proname::citext, p.oid::int, n.nspname::citext, 'P'::text
  FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
  WHERE n.nspname = ANY (current_schemas(false)) AND n.nspname <> 'tsql';
"
End Module
