' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter and OleDbParameterCollection.
' Parameters are positional ("?"), as with the real OLE DB providers: on a SQLOLEDB connection the
' statement goes to SqlClient with each ? outside quotes and brackets turned into @p1, @p2 ...;
' on an Excel connection ExcelWorkbook.Query answers it. The parameter names are not used.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Text

Namespace Global
    Partial Public Module OleDb

        Public Class OleDbCommand
            Inherits DbCommand

            Private ReadOnly _parameters As New OleDbParameterCollection()

            Public Sub New()
            End Sub

            Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
                CommandText = cmdText
                Me.Connection = connection
            End Sub

            Public Overrides Property CommandText As String = ""
            Public Overrides Property CommandTimeout As Integer = 30
            Public Overrides Property CommandType As CommandType = CommandType.Text
            ''' <summary>
            ''' Defaults to False here, while the real OleDbCommand reports True until it is set.
            ''' </summary>
            Public Overrides Property DesignTimeVisible As Boolean
            Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
            ''' <summary>
            ''' A transaction set here is only stored; neither the SqlClient command nor the
            ''' workbook query is given it, unlike the real class, which runs the command inside
            ''' that transaction.
            ''' </summary>
            Protected Overrides Property DbTransaction As DbTransaction

            Public Shadows Property Connection As OleDbConnection

            Protected Overrides Property DbConnection As DbConnection
                Get
                    Return Connection
                End Get
                Set(ByVal value As DbConnection)
                    Connection = DirectCast(value, OleDbConnection)
                End Set
            End Property

            Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
                Get
                    Return _parameters
                End Get
            End Property

            Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
                Get
                    Return _parameters
                End Get
            End Property

            Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
                If Connection IsNot Nothing AndAlso Connection.IsSql Then
                    Try
                        Return ToSqlCommand().ExecuteReader(behavior)
                    Catch ex As SqlException
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                End If
                Return New DataTableReader(OpenWorkbook().Query(CommandText, ParameterValues()))
            End Function

            Public Overrides Function ExecuteNonQuery() As Integer
                If Connection IsNot Nothing AndAlso Connection.IsSql Then
                    Try
                        Return ToSqlCommand().ExecuteNonQuery()
                    Catch ex As SqlException
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                End If
                OpenWorkbook()
                ' Every statement other than a query fails on a workbook here, while the real ACE
                ' and Jet providers can also insert and update sheet rows.
                Throw New OleDbException("The workbook is read only here; only SELECT statements are served: " & CommandText)
            End Function

            Public Overrides Function ExecuteScalar() As Object
                Using reader As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
                    If reader.Read() Then Return reader.GetValue(0)
                    Return Nothing
                End Using
            End Function

            ''' <summary>
            ''' Does nothing here; the real OleDbCommand asks the provider to cancel the running
            ''' command.
            ''' </summary>
            Public Overrides Sub Cancel()
            End Sub

            ''' <summary>
            ''' Does nothing here, not even the real class's check that the connection is open.
            ''' </summary>
            Public Overrides Sub Prepare()
            End Sub

            Protected Overrides Function CreateDbParameter() As DbParameter
                Return New OleDbParameter()
            End Function

            ''' <summary>The same statement for SqlClient on the connection's SqlConnection: the n-th ? becomes @pn.</summary>
            Friend Function ToSqlCommand() As SqlCommand
                Dim text As New StringBuilder()
                Dim closer As Char = ChrW(0)
                Dim n As Integer = 0
                For Each c As Char In CommandText
                    If closer <> ChrW(0) Then
                        If c = closer Then closer = ChrW(0)
                    ElseIf c = "'"c OrElse c = """"c Then
                        closer = c
                    ElseIf c = "["c Then
                        closer = "]"c
                    ElseIf c = "?"c Then
                        n += 1
                        text.Append("@p" & n)
                        Continue For
                    End If
                    text.Append(c)
                Next
                Dim command As New SqlCommand(text.ToString(), Connection.SqlConnection)
                command.CommandType = CommandType
                command.CommandTimeout = CommandTimeout
                Dim values As Object() = ParameterValues()
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & (i + 1), values(i))
                Next
                Return command
            End Function

            Private Function ParameterValues() As Object()
                Dim values As New List(Of Object)
                For Each p As OleDbParameter In _parameters
                    values.Add(If(p.Value, DBNull.Value))
                Next
                Return values.ToArray()
            End Function

            Private Function OpenWorkbook() As ExcelWorkbook
                If Connection Is Nothing Then Throw New InvalidOperationException("The command has no Connection.")
                If Connection.Workbook Is Nothing Then Throw New InvalidOperationException("The command needs an open connection; the connection's current state is " & Connection.State.ToString() & ".")
                Return Connection.Workbook
            End Function
        End Class

        Public Class OleDbParameter
            Inherits DbParameter

            Public Overrides Property DbType As DbType = DbType.Object
            Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
            Public Overrides Property IsNullable As Boolean
            Public Overrides Property ParameterName As String = ""
            Public Overrides Property Size As Integer
            Public Overrides Property SourceColumn As String = ""
            Public Overrides Property SourceColumnNullMapping As Boolean
            Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
            Public Overrides Property Value As Object

            Public Overrides Sub ResetDbType()
                DbType = DbType.Object
            End Sub
        End Class

        Public Class OleDbParameterCollection
            Inherits DbParameterCollection

            Private ReadOnly _items As New List(Of OleDbParameter)

            Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
                Dim p As New OleDbParameter() With {.ParameterName = parameterName, .Value = value}
                _items.Add(p)
                Return p
            End Function

            Public Overrides ReadOnly Property Count As Integer
                Get
                    Return _items.Count
                End Get
            End Property

            Public Overrides ReadOnly Property SyncRoot As Object
                Get
                    Return DirectCast(_items, ICollection).SyncRoot
                End Get
            End Property

            ''' <summary>
            ''' A Nothing value is added here as it stands, where the real OleDbParameterCollection
            ''' throws ArgumentNullException.
            ''' </summary>
            Public Overrides Function Add(ByVal value As Object) As Integer
                _items.Add(DirectCast(value, OleDbParameter))
                Return _items.Count - 1
            End Function

            Public Overrides Sub AddRange(ByVal values As Array)
                For Each value As Object In values
                    Add(value)
                Next
            End Sub

            Public Overrides Sub Clear()
                _items.Clear()
            End Sub

            Public Overrides Function Contains(ByVal value As Object) As Boolean
                Return IndexOf(value) >= 0
            End Function

            Public Overrides Function Contains(ByVal value As String) As Boolean
                Return IndexOf(value) >= 0
            End Function

            Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
                DirectCast(_items, ICollection).CopyTo(array, index)
            End Sub

            Public Overrides Function GetEnumerator() As IEnumerator
                Return _items.GetEnumerator()
            End Function

            Public Overrides Function IndexOf(ByVal value As Object) As Integer
                Return _items.IndexOf(TryCast(value, OleDbParameter))
            End Function

            Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
                Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
            End Function

            Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
                _items.Insert(index, DirectCast(value, OleDbParameter))
            End Sub

            Public Overrides Sub Remove(ByVal value As Object)
                _items.Remove(DirectCast(value, OleDbParameter))
            End Sub

            Public Overrides Sub RemoveAt(ByVal index As Integer)
                _items.RemoveAt(index)
            End Sub

            Public Overrides Sub RemoveAt(ByVal parameterName As String)
                _items.RemoveAt(IndexOf(parameterName))
            End Sub

            Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
                Return _items(index)
            End Function

            Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
                Return _items(IndexOf(parameterName))
            End Function

            Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
                _items(index) = DirectCast(value, OleDbParameter)
            End Sub

            Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
                _items(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
            End Sub
        End Class

    End Module
End Namespace
