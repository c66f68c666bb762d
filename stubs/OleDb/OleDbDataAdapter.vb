' Stand-in for System.Data.OleDb.OleDbDataAdapter, OleDbCommandBuilder and OleDbDataReader.
' Fill is DbDataAdapter's own, reading what OleDbCommand returns. Update on a SQLOLEDB adapter that
' has an OleDbCommandBuilder hands the changed rows to a SqlDataAdapter whose SqlCommandBuilder
' derives the INSERT/UPDATE/DELETE statements from the same SELECT.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace Global
    Partial Public Module OleDb

        Public Class OleDbDataAdapter
            Inherits DbDataAdapter

            ''' <summary>Set by New OleDbCommandBuilder(adapter); Update needs it.</summary>
            Friend CommandBuilder As OleDbCommandBuilder

            Public Sub New()
            End Sub

            Public Sub New(ByVal selectCommand As OleDbCommand)
                Me.SelectCommand = selectCommand
            End Sub

            Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
                Me.New(New OleDbCommand(selectCommandText, selectConnection))
            End Sub

            Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
                Me.New(selectCommandText, New OleDbConnection(selectConnectionString))
            End Sub

            Public Shadows Property SelectCommand As OleDbCommand
                Get
                    Return DirectCast(MyBase.SelectCommand, OleDbCommand)
                End Get
                Set(ByVal value As OleDbCommand)
                    MyBase.SelectCommand = value
                End Set
            End Property

            Protected Overrides Function Update(ByVal dataRows As DataRow(), ByVal tableMapping As DataTableMapping) As Integer
                Dim command As OleDbCommand = SelectCommand
                If CommandBuilder Is Nothing OrElse command Is Nothing OrElse command.Connection Is Nothing OrElse Not command.Connection.IsSql Then
                    Return MyBase.Update(dataRows, tableMapping)
                End If
                Using adapter As New SqlDataAdapter(command.ToSqlCommand()), builder As New SqlCommandBuilder(adapter)
                    Try
                        Return adapter.Update(dataRows)
                    Catch ex As SqlException
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                End Using
            End Function
        End Class

        Public Class OleDbCommandBuilder
            Inherits Component

            Public Sub New()
            End Sub

            Public Sub New(ByVal adapter As OleDbDataAdapter)
                If adapter IsNot Nothing Then adapter.CommandBuilder = Me
            End Sub
        End Class

        ''' <summary>Only named by the program (modGlob.datareaderClient, never given a reader).</summary>
        Public MustInherit Class OleDbDataReader
            Inherits DbDataReader
        End Class

    End Module
End Namespace
