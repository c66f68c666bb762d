Imports System.Data.SqlClient

''' <summary>
''' The login globals: set by Login and read by the home screen and the module screens.
''' </summary>
Module commontoall
    Public DEFAULTRCCODE As String = ""
    Public uname As String = ""
    Public pass As String = ""
    Public status As String = ""
    Public SERVERDATE1 As Date
    ''' <summary>Opened by Login on the central database and reused by its queries.</summary>
    Public conedit As New SqlConnection
End Module
