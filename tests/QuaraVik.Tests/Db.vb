Imports System.Data.SqlClient

''' <summary>
''' The tests' own access to the program's database, through the SQL Server stand-in with the
''' program's connection setting.
''' </summary>
Public Module Db
    Public ReadOnly Property Conn As String
        Get
            Return QuaraVik.My.MySettings.Default.erp_azure
        End Get
    End Property

    Public Sub Exec(ByVal ParamArray statements As String())
        Using c As New SqlConnection(Conn)
            c.Open()
            For Each s In statements
                Using cmd As New SqlCommand(s, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Function Rows(ByVal sql As String) As DataTable
        Dim t As New DataTable
        Using da As New SqlDataAdapter(sql, Conn)
            da.Fill(t)
        End Using
        Return t
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        Using c As New SqlConnection(Conn), cmd As New SqlCommand(sql, c)
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
