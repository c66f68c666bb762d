Imports System.Data.SqlClient

''' <summary>
''' The tests' own access to the program's database, through the SQL Server stand-in with the
''' program's connection setting. Values go in as parameters @p0, @p1, ... in the order given.
''' </summary>
Public Module Db
    Public ReadOnly Property Conn As String
        Get
            Return QuaraVik.My.MySettings.Default.erp_azure
        End Get
    End Property

    Public Sub Exec(ByVal sql As String, ByVal ParamArray values As Object())
        Using c As New SqlConnection(Conn), cmd = Command(sql, c, values)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The statements one after another, each given the same values.</summary>
    Public Sub Exec(ByVal statements As String(), ByVal ParamArray values As Object())
        For Each statement In statements
            Exec(statement, values)
        Next
    End Sub

    Public Function Rows(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Dim t As New DataTable
        Using c As New SqlConnection(Conn), da As New SqlDataAdapter(Command(sql, c, values))
            da.Fill(t)
        End Using
        Return t
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using c As New SqlConnection(Conn), cmd = Command(sql, c, values)
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Command(ByVal sql As String, ByVal c As SqlConnection, ByVal values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, c)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function
End Module
