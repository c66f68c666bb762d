' Holds the program's shared state as public module-level fields: database connections, data
' adapters, commands, command builders, datasets, and a long list of flags and values that other
' code reads and writes. Because these live in a Module, each field has a single instance for the
' whole process and can be reached by its bare name from any file. Nothing here opens a connection
' or runs a query. Callers must set connection strings, command text and adapter commands before
' use, and whatever one caller leaves in a field is what the next caller sees.
Imports System
Imports System.Data
Imports System.IO
Imports System.Console

''' <summary>
''' Module members are implicitly Shared, so there is no instance to create and no constructor to
''' call; the New initializers below run once, when the module is first used.
''' </summary>
Module modGlob
    ''' <summary>
    ''' With no As clause this field is typed Object and holds a boxed Double, so arithmetic on it
    ''' is late bound; for example, 1000 * STRate / 100 gives 103.
    ''' </summary>
    Public STRate = 10.3 'ServiceTax Rate
    ''' <summary>
    ''' Upper bounds of 20 and 2 make a 21 by 3 array (indices 0 to 20 and 0 to 2), which is 63
    ''' String slots that all start as Nothing; an index of 21 or 3 throws IndexOutOfRangeException.
    ''' </summary>
    Public offerfeeheads(20, 2) As String
    ''' <summary>
    ''' Like the next two fields, this is typed Object, so it holds a boxed Boolean and any test on
    ''' it is converted at run time; it starts False.
    ''' </summary>
    Public offline = False
    ''' <summary>
    ''' Held as Object, so ReadLine and other calls on it are resolved by late binding, and later
    ''' readers get whatever reader was last assigned here.
    ''' </summary>
    Public myReader = New StringReader("")
    Public strno = ""

    Public defaultrname As Object
    Public defaultrsname As Object
    Public TRANSFERM As Object
    Public ENOt As Object
    Public bdaymsg As Object


    ''' <summary>
    ''' Each connection is created with no connection string, so a caller must set ConnectionString
    ''' before Open. Opening one that is already open throws InvalidOperationException, so code that
    ''' shares a connection must check State or close it after use.
    ''' </summary>
    Public conMaster As New SqlClient.SqlConnection
    Public conMstse As New SqlClient.SqlConnection
    Public conMaster1 As New OleDb.OleDbConnection 'studreg
    Public conMaster2 As New SqlClient.SqlConnection
    Public conMaster3 As New SqlClient.SqlConnection
    Public conMaster4 As New SqlClient.SqlConnection
    Public conMaster5 As New SqlClient.SqlConnection
    Public conMaster6 As New OleDb.OleDbConnection 'trdets
    Public conMaster7 As New SqlClient.SqlConnection
    Public conMaster8 As New SqlClient.SqlConnection
    Public conMaster9 As New SqlClient.SqlConnection
    Public conMaster10 As New OleDb.OleDbConnection 'snett
    Public conMaster11 As New SqlClient.SqlConnection
    Public conMaster12 As New OleDb.OleDbConnection 'GradeS
    Public conMaster13 As New OleDb.OleDbConnection 'gradedets
    Public conMaster14 As New SqlClient.SqlConnection
    Public conMaster15 As New OleDb.OleDbConnection 'gradepap
    Public conMaster16 As New OleDb.OleDbConnection 'gradeassess
    Public conMaster50 As New SqlClient.SqlConnection
    Public conMaster51 As New SqlClient.SqlConnection
    Public conMaster100 As New SqlClient.SqlConnection
    Public conMaster101 As New SqlClient.SqlConnection
    Public conmaster200 As New SqlClient.SqlConnection


    ''' <summary>
    ''' The SqlClient adapters are created up front, but the OleDb ones declared without New stay
    ''' Nothing until assigned; calling Fill on daMaster1, daMasterx, daMaster4x, daMaster6, 10, 12,
    ''' 13, 15 or 16 before assignment throws NullReferenceException.
    ''' </summary>
    Public daMaster As New SqlClient.SqlDataAdapter
    Public daMstse As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' A command builder made without an adapter generates nothing. Its DataAdapter property must
    ''' be set to an adapter whose SelectCommand returns a key column before Update can build
    ''' INSERT, UPDATE and DELETE statements.
    ''' </summary>
    Public cmdBuilderMaster As New SqlClient.SqlCommandBuilder
    Public daMaster1 As OleDb.OleDbDataAdapter
    Public daMaster2 As New SqlClient.SqlDataAdapter
    Public damaster200 As New SqlClient.SqlDataAdapter
    Public daMaster3 As New SqlClient.SqlDataAdapter
    Public daMaster4 As New SqlClient.SqlDataAdapter
    Public daMasterx As OleDb.OleDbDataAdapter
    Public daMaster4x As OleDb.OleDbDataAdapter
    Public daMaster5 As New SqlClient.SqlDataAdapter
    Public daMaster6 As OleDb.OleDbDataAdapter
    Public daMaster7 As New SqlClient.SqlDataAdapter
    Public daMaster8 As New SqlClient.SqlDataAdapter
    Public daMaster9 As New SqlClient.SqlDataAdapter
    Public daMaster10 As OleDb.OleDbDataAdapter
    Public daMaster11 As New SqlClient.SqlDataAdapter
    Public daMaster12 As OleDb.OleDbDataAdapter
    Public daMaster13 As OleDb.OleDbDataAdapter
    Public daMaster14 As New SqlClient.SqlDataAdapter
    Public daMaster15 As OleDb.OleDbDataAdapter
    Public daMaster16 As OleDb.OleDbDataAdapter
    Public daMaster50 As New SqlClient.SqlDataAdapter
    Public daMaster51 As New SqlClient.SqlDataAdapter
    Public daMaster100 As New SqlClient.SqlDataAdapter
    Public daMaster101 As New SqlClient.SqlDataAdapter


    ''' <summary>
    ''' Commands start with no text and no connection, and because each one is shared, a caller that
    ''' sets CommandText replaces the previous caller's text; parameters added earlier stay in its
    ''' Parameters collection until cleared.
    ''' </summary>
    Public sqlMaster As New SqlClient.SqlCommand
    Public sqlMstse As New SqlClient.SqlCommand
    Public sqlMaster1 As New OleDb.OleDbCommand
    Public sqlMaster2 As New SqlClient.SqlCommand
    Public sqlMaster3 As New SqlClient.SqlCommand
    Public sqlMaster4 As New SqlClient.SqlCommand
    Public sqlMaster5 As New SqlClient.SqlCommand
    Public sqlMaster6 As New SqlClient.SqlCommand
    Public sqlMaster7 As New SqlClient.SqlCommand
    Public sqlMaster8 As New SqlClient.SqlCommand
    Public sqlMaster9 As New SqlClient.SqlCommand
    Public sqlMaster10 As New OleDb.OleDbCommand
    Public sqlMaster11 As New SqlClient.SqlCommand
    Public sqlMaster12 As New OleDb.OleDbCommand
    Public sqlMaster13 As New OleDb.OleDbCommand
    Public sqlMaster14 As New SqlClient.SqlCommand
    Public sqlMaster15 As New OleDb.OleDbCommand
    Public sqlMaster16 As New OleDb.OleDbCommand
    Public sqlMaster50 As New SqlClient.SqlCommand
    Public sqlMaster51 As New SqlClient.SqlCommand
    Public sqlMaster100 As New SqlClient.SqlCommand
    Public sqlMaster101 As New SqlClient.SqlCommand


    ''' <summary>
    ''' Readers have no New because they come only from ExecuteReader. While one is open, its
    ''' SqlConnection cannot run another command unless multiple active result sets are enabled, so
    ''' it must be closed before the connection is reused.
    ''' </summary>
    Public datareaderMaster As SqlClient.SqlDataReader
    ''' <summary>
    ''' Datasets persist between uses, so calling Fill again into a table that already holds rows
    ''' appends duplicates unless the table has a primary key or is cleared first.
    ''' </summary>
    Public dsMaster As New System.Data.DataSet
    Public dsMstse As New System.Data.DataSet
    Public dsMaster1 As New System.Data.DataSet
    Public dsMaster2 As New System.Data.DataSet
    Public dsMaster200 As New System.Data.DataSet
    Public dsMaster3 As New System.Data.DataSet
    Public dsMaster4 As New System.Data.DataSet
    ''' <summary>
    ''' The current row and table name are kept between calls; dsrMaster stays Nothing until some
    ''' code assigns a row.
    ''' </summary>
    Public dsrMaster As System.Data.DataRow
    Public tablenameMaster As String

    Public dsMaster5 As New System.Data.DataSet
    Public dsMaster6 As New System.Data.DataSet
    Public dsMaster7 As New System.Data.DataSet
    Public dsMaster8 As New System.Data.DataSet
    Public dsMaster9 As New System.Data.DataSet
    Public dsMaster10 As New System.Data.DataSet
    Public dsMaster11 As New System.Data.DataSet
    Public dsMaster12 As New System.Data.DataSet
    Public dsMaster13 As New System.Data.DataSet
    Public dsMaster14 As New System.Data.DataSet
    Public dsMaster15 As New System.Data.DataSet
    Public dsMaster16 As New System.Data.DataSet
    Public dsMaster50 As New System.Data.DataSet
    Public dsMaster51 As New System.Data.DataSet
    Public dsMaster100 As New System.Data.DataSet
    Public dsMaster101 As New System.Data.DataSet


    ''' <summary>
    ''' This separate OleDb group has its own connection, adapter, command, reader, row, table name
    ''' and dataset, all following the same setup rules as the group above.
    ''' </summary>
    Public conClient As New OleDb.OleDbConnection
    Public daClient As New OleDb.OleDbDataAdapter
    Public cmdBuilderClient As New OleDb.OleDbCommandBuilder
    Public cmdBuilderserver As New OleDb.OleDbCommandBuilder
    Public cmdBuilderserverO As New OleDb.OleDbCommandBuilder
    ''' <summary>
    ''' This is the only SqlClient builder in the group, so it can be attached to a SqlDataAdapter
    ''' but not to daClient.
    ''' </summary>
    Public cbs As New SqlClient.SqlCommandBuilder
    Public sqlClient As New OleDb.OleDbCommand
    Public datareaderClient As OleDb.OleDbDataReader
    Public dsrClient As System.Data.DataRow
    Public tablenameClient As String
    Public dsClient As New System.Data.DataSet
    'offline modules

    Public offconMaster1 As New OleDb.OleDbConnection 'studreg
    ''' <summary>
    ''' Ten numbered OleDb connections, adapters, commands, datasets and builders, numbered 1 to 10,
    ''' are all created with New, so none of them starts as Nothing.
    ''' </summary>
    Public offconMaster2 As New OleDb.OleDbConnection
    Public offconMaster3 As New OleDb.OleDbConnection
    Public offconMaster4 As New OleDb.OleDbConnection
    Public offconMaster5 As New OleDb.OleDbConnection
    Public offconMaster6 As New OleDb.OleDbConnection
    Public offconMaster7 As New OleDb.OleDbConnection
    Public offconMaster8 As New OleDb.OleDbConnection
    Public offconMaster9 As New OleDb.OleDbConnection
    Public offconMaster10 As New OleDb.OleDbConnection

    Public offdaMaster1 As New OleDb.OleDbDataAdapter
    Public offdaMaster2 As New OleDb.OleDbDataAdapter
    Public offdaMaster3 As New OleDb.OleDbDataAdapter
    Public offdaMaster4 As New OleDb.OleDbDataAdapter
    Public offdaMaster5 As New OleDb.OleDbDataAdapter
    Public offdaMaster6 As New OleDb.OleDbDataAdapter
    Public offdaMaster7 As New OleDb.OleDbDataAdapter
    Public offdaMaster8 As New OleDb.OleDbDataAdapter
    Public offdaMaster9 As New OleDb.OleDbDataAdapter
    Public offdaMaster10 As New OleDb.OleDbDataAdapter

    Public offsqlMaster1 As New OleDb.OleDbCommand
    Public offsqlMaster2 As New OleDb.OleDbCommand
    Public offsqlMaster3 As New OleDb.OleDbCommand
    Public offsqlMaster4 As New OleDb.OleDbCommand
    Public offsqlMaster5 As New OleDb.OleDbCommand
    Public offsqlMaster6 As New OleDb.OleDbCommand
    Public offsqlMaster7 As New OleDb.OleDbCommand
    Public offsqlMaster8 As New OleDb.OleDbCommand
    Public offsqlMaster9 As New OleDb.OleDbCommand
    Public offsqlMaster10 As New OleDb.OleDbCommand

    Public offdsMaster1 As New System.Data.DataSet
    Public offdsMaster2 As New System.Data.DataSet
    Public offdsMaster3 As New System.Data.DataSet
    Public offdsMaster4 As New System.Data.DataSet
    Public offdsMaster5 As New System.Data.DataSet
    Public offdsMaster6 As New System.Data.DataSet
    Public offdsMaster7 As New System.Data.DataSet
    Public offdsMaster8 As New System.Data.DataSet
    Public offdsMaster9 As New System.Data.DataSet
    Public offdsMaster10 As New System.Data.DataSet

    ''' <summary>
    ''' Each builder must be bound to one adapter through its DataAdapter property; binding offcb3
    ''' to offdaMaster3, for example, lets offdaMaster3.Update write changes from offdsMaster3 back
    ''' through that adapter's connection.
    ''' </summary>
    Public offcb1 As New OleDb.OleDbCommandBuilder
    Public offcb2 As New OleDb.OleDbCommandBuilder
    Public offcb3 As New OleDb.OleDbCommandBuilder
    Public offcb4 As New OleDb.OleDbCommandBuilder
    Public offcb5 As New OleDb.OleDbCommandBuilder
    Public offcb6 As New OleDb.OleDbCommandBuilder
    Public offcb7 As New OleDb.OleDbCommandBuilder
    Public offcb8 As New OleDb.OleDbCommandBuilder
    Public offcb9 As New OleDb.OleDbCommandBuilder
    Public offcb10 As New OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' These strings start as Nothing, so calling a method such as Trim on one before assignment
    ''' throws NullReferenceException.
    ''' </summary>
    Public MACHINEID As String
    ''' <summary>
    ''' A Date field starts at DateTime.MinValue until code assigns it.
    ''' </summary>
    Public dib As System.DateTime
    ''' <summary>
    ''' Integer fields such as this one, retf and REPORTNO start at 0.
    ''' </summary>
    Public orecfound As Integer
    Public timein As Object
    Public RETuser As String

    ''' <summary>
    ''' These Object fields accept any type and start as Nothing. Operations on them are late bound,
    ''' so a stored value of the wrong type fails at run time rather than at compile time.
    ''' </summary>
    Public wbc As Object
    Public gbc As Object
    Public gfc As Object
    Public lfc As Object
    Public bbc As Object
    Public bfc As Object
    Public thname As Object
    Public tvalid As Object
    Public feecollectentry As Object
    Public nrno As Object 'billnumbers
    Public orno As Object
    Public orcnt As Object
    Public nrcnt As Object
    Public tcount As Object
    Public strfilenamep As Object

    Public eapps_found As String
    Public SIDOLD As String
    Public SCHEDVIEW As Object
    Public AOEXPORT As Object
    Public BAUP As Object
    Public retf As Integer

    Public noofcons As Object
    Public SCHOLPER As Object

    Public actype As Object
    Public teno As Object
    Public TESTNAME As Object
    Public TABLENO As Object
    Public EDITENO As Object
    Public REPORTNO As Integer

    Public prog As Object
    Public centre As Object
    Public INSMGMT As Object
    Public OEOPTION As Object

    Public DEPODATE As Object
    Public depodate1 As Object
    Public SLIPNO As Object

    Public xenosql As Object
    Public xenotable As Object
    Public TRANS_newfeeb As Object
    Public TRANS_newfeec As Object
    Public TRANS_newfeeo As Object
    Public TRANS_r As Object
    Public dcent As Object


    Public RECD As Object
    Public MREC As Object
    Public TRANSFERS As Object
    Public TRANSBUT As Object
    Public enview As Object
    Public EDIRECTMODE As Object
    Public CrRepEntry As Object

    ''' <summary>
    ''' Boolean fields start False.
    ''' </summary>
    Public centrechang As Boolean

    Public tansfermode As Object
    Public transferfeecat As Object
    Public Fndnew As Object
    Public xfj As Object
    Public ccode As Object
    Public sblack As Object
    Public optoutno As Object
    Public ein As String

    ''' <summary>
    ''' The Crit and Noncrit fields come in pairs, one pair per prefix. As Object fields they start
    ''' as Nothing, so a test such as If ADM_CritUpdt Then converts Nothing to False.
    ''' </summary>
    Public ADM_CritUpdt As Object
    Public ADM_NoncritUpdt As Object

    Public EXM_CritUpdt As Object
    Public EXM_NoncritUpdt As Object

    Public ACD_CritUpdt As Object
    Public ACD_NoncritUpdt As Object

    Public FDB_CritUpdt As Object
    Public FDB_NoncritUpdt As Object

    Public SV_CritUpdt As Object
    Public SV_NoncritUpdt As Object


    ''' <summary>
    ''' Held as Object, so any value type assigned here, such as a color, is boxed and must be
    ''' converted back when it is used.
    ''' </summary>
    Public SOV_Forecolor As Object
    Public ADM_Forecolor As Object
    Public EXM_Forecolor As Object
    Public ACD_Forecolor As Object
    Public FDB_Forecolor As Object
    Public CP_Forecolor As Object

    ''' <summary>
    ''' Declared Boolean, unlike the Object flags above, so these start False and accept only values
    ''' that convert to Boolean.
    ''' </summary>
    Public BSYREG As Boolean
    Public SERVERALIVE As Boolean
    Public EDITREGN As Boolean
    Public manual As Boolean


End Module
