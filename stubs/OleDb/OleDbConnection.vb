' Stand-in for System.Data.OleDb.OleDbConnection, OleDbException and OleDbSchemaGuid (Mono's
' System.Data.OleDb throws in its constructors, and its finalizers then end the process).
' Visual Basic binds both OleDb.OleDbConnection and an unqualified OleDbConnection to the nested
' types of this global module before it looks at the files' Imports, so the program is unchanged.
' Provider=SQLOLEDB hands on to System.Data.SqlClient; Microsoft.ACE.OLEDB.12.0 and
' Microsoft.Jet.OLEDB.4.0 with Extended Properties "Excel ..." read the workbook (ExcelWorkbook.vb);
' any other provider fails on Open.
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace Global
    Partial Public Module OleDb

        Public Class OleDbConnection
            Inherits DbConnection

            Private _connectionString As String = ""
            Private _state As ConnectionState = ConnectionState.Closed
            Private _sql As SqlConnection
            ''' <summary>The sheets of the workbook, read at Open (Excel providers only).</summary>
            Friend Workbook As ExcelWorkbook

            Public Sub New()
            End Sub

            Public Sub New(ByVal connectionString As String)
                _connectionString = If(connectionString, "")
            End Sub

            Public Overrides Property ConnectionString As String
                Get
                    Return _connectionString
                End Get
                Set(ByVal value As String)
                    ' Replaces the string even while the connection is open, where the real
                    ' OleDbConnection throws InvalidOperationException unless it is closed.
                    _connectionString = If(value, "")
                    If _sql IsNot Nothing Then _sql.Dispose() : _sql = Nothing
                End Set
            End Property

            Public Overrides ReadOnly Property State As ConnectionState
                Get
                    Return _state
                End Get
            End Property

            Public Overrides ReadOnly Property Database As String
                Get
                    Return If(IsSql, SqlConnection.Database, "")
                End Get
            End Property

            Public Overrides ReadOnly Property DataSource As String
                Get
                    Return If(IsSql, SqlConnection.DataSource, Keyword("Data Source"))
                End Get
            End Property

            Public Overrides ReadOnly Property ServerVersion As String
                Get
                    Return If(IsSql AndAlso _state = ConnectionState.Open, SqlConnection.ServerVersion, "")
                End Get
            End Property

            ''' <summary>
            ''' Opening an already open connection is not refused here, unlike the real class, which
            ''' throws InvalidOperationException; on a workbook the file is simply read again.
            ''' </summary>
            Public Overrides Sub Open()
                Dim provider As String = Keyword("Provider")
                If IsSql Then
                    Try
                        SqlConnection.Open()
                    Catch ex As SqlException
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                ElseIf IsExcel Then
                    Try
                        Workbook = ExcelWorkbook.Read(Keyword("Data Source"), Not ExtendedProperty("HDR").Equals("NO", StringComparison.OrdinalIgnoreCase),
                                                      provider.Equals("Microsoft.Jet.OLEDB.4.0", StringComparison.OrdinalIgnoreCase))
                    Catch ex As ExcelDataReader.Exceptions.HeaderException
                        Throw New OleDbException("External table is not in the expected format.", ex)
                    Catch ex As Exception
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                Else
                    Throw New OleDbException("The '" & provider & "' provider is not registered on the local machine (this machine serves only SQLOLEDB and Excel workbooks through the ACE 12 or Jet 4 provider).")
                End If
                _state = ConnectionState.Open
            End Sub

            Public Overrides Sub Close()
                If _sql IsNot Nothing Then _sql.Close()
                Workbook = Nothing
                _state = ConnectionState.Closed
            End Sub

            ''' <summary>Only OleDbSchemaGuid.Tables of an open workbook: one row per sheet, TABLE_NAME "Sheet1$".</summary>
            Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
                ' The restrictions are ignored here and only four columns are given, while the
                ' real provider filters by restrictions, serves many schemas and returns more
                ' columns for Tables.
                If schema <> OleDbSchemaGuid.Tables OrElse Workbook Is Nothing Then
                    Throw New NotSupportedException("Only the sheet list (OleDbSchemaGuid.Tables) of an open Excel workbook is served.")
                End If
                Dim table As New DataTable("Tables")
                For Each name As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                    table.Columns.Add(name, GetType(String))
                Next
                For Each name As String In Workbook.TableNames()
                    table.Rows.Add(DBNull.Value, DBNull.Value, name, "TABLE")
                Next
                Return table
            End Function

            Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
                ' Always throws here; the real connection changes the database on providers that
                ' allow it, such as SQLOLEDB.
                Throw New NotSupportedException()
            End Sub

            Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
                ' Transactions are refused here, while the real connection begins one through the
                ' provider.
                Throw New NotSupportedException()
            End Function

            Protected Overrides Function CreateDbCommand() As DbCommand
                Return New OleDbCommand("", Me)
            End Function

            Protected Overrides Sub Dispose(ByVal disposing As Boolean)
                If disposing Then
                    Close()
                    If _sql IsNot Nothing Then _sql.Dispose() : _sql = Nothing
                End If
                MyBase.Dispose(disposing)
            End Sub

            ''' <summary>Provider=SQLOLEDB: statements go to SQL Server through SqlClient.</summary>
            Friend ReadOnly Property IsSql As Boolean
                Get
                    Return Keyword("Provider").Equals("SQLOLEDB", StringComparison.OrdinalIgnoreCase)
                End Get
            End Property

            Friend ReadOnly Property IsExcel As Boolean
                Get
                    Dim provider As String = Keyword("Provider")
                    Return (provider.Equals("Microsoft.ACE.OLEDB.12.0", StringComparison.OrdinalIgnoreCase) OrElse
                            provider.Equals("Microsoft.Jet.OLEDB.4.0", StringComparison.OrdinalIgnoreCase)) AndAlso
                           Keyword("Extended Properties").StartsWith("Excel", StringComparison.OrdinalIgnoreCase)
                End Get
            End Property

            ''' <summary>The SqlClient connection behind a SQLOLEDB one: the same connection string less
            ''' Provider and any other keyword SqlClient does not know.</summary>
            Friend ReadOnly Property SqlConnection As SqlConnection
                Get
                    If _sql Is Nothing Then
                        Dim given As New DbConnectionStringBuilder() With {.ConnectionString = _connectionString}
                        Dim known As New SqlConnectionStringBuilder()
                        Dim kept As New DbConnectionStringBuilder()
                        For Each key As String In given.Keys
                            If known.ContainsKey(key) Then kept(key) = given(key)
                        Next
                        _sql = New SqlConnection(kept.ConnectionString)
                    End If
                    Return _sql
                End Get
            End Property

            Private Function Keyword(ByVal name As String) As String
                Dim value As Object = Nothing
                Dim given As New DbConnectionStringBuilder() With {.ConnectionString = _connectionString}
                If given.TryGetValue(name, value) Then Return Convert.ToString(value).Trim()
                Return ""
            End Function

            ''' <summary>A setting inside Extended Properties, e.g. HDR in "Excel 12.0 Xml;HDR=YES".</summary>
            Private Function ExtendedProperty(ByVal name As String) As String
                For Each part As String In Keyword("Extended Properties").Split(";"c)
                    Dim pair As String() = part.Split("="c)
                    If pair.Length = 2 AndAlso pair(0).Trim().Equals(name, StringComparison.OrdinalIgnoreCase) Then Return pair(1).Trim()
                Next
                Return ""
            End Function
        End Class

        Public Class OleDbException
            Inherits DbException

            Friend Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
                MyBase.New(message, inner)
            End Sub
        End Class

        Public NotInheritable Class OleDbSchemaGuid
            ''' <summary>DBSCHEMA_TABLES.</summary>
            Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")

            Private Sub New()
            End Sub
        End Class

    End Module
End Namespace
