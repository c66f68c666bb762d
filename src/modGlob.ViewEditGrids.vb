' Loads the result of a SQL select into a shared DataSet and binds one named table of it to a
' grid, passed in late-bound, so the user can view or edit it. Each routine follows one order:
' unbind the grid, connect, build a command and adapter, clear the shared DataSet, fill it under
' the table name tn, then bind and set the grid's style and editing flags. The view routines make
' the grid read-only. The edit routines leave it editable and keep a command builder in a
' module-level field. Routines that share a DataSet, adapter or connection field replace each
' other's results.
Partial Module modGlob


    ''' <summary>
    ''' The parameters carry no type, so calls such as dg.readonly are resolved at run time, and the
    ''' lower-case spellings still reach the grid's properties. The grid is unbound first so it is
    ''' not attached while the shared DataSet is cleared and refilled.
    ''' </summary>
    Public Sub viewTableMaster50(ByVal sqlst, ByVal tn, ByVal dg)
        tablenameMaster = tn
        dg.datasource = Nothing
        connectMasterDatabase50()
        sqlMaster = New SqlClient.SqlCommand(sqlst, conMaster50)
        daMaster50 = New SqlClient.SqlDataAdapter
        daMaster50.SelectCommand = sqlMaster
        ' Clear empties every table in dsMaster50, not only tn. Without it, Fill would add the new
        ' rows to those already in table tn, so two loads of 10 rows would show 20.
        dsMaster50.Clear()
        daMaster50.Fill(dsMaster50, tn)

        dg.DataSource = dsMaster50
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False
        ' This routine disconnects after binding. The grid keeps showing the filled rows because
        ' they are held in memory in the DataSet.
        DisconnectMasterDatabase50()
    End Sub
    Public Sub viewTableMaster(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        ' Records the table name in tablenameMaster, the field that viewTableMaster2 and
        ' viewTableMaster4 also set.
        tablenameMaster = tn
        connectMasterDatabase()
        sqlMaster = New SqlClient.SqlCommand(sqlst, conMaster)
        daMaster = New SqlClient.SqlDataAdapter
        daMaster.SelectCommand = sqlMaster
        dsMaster.Clear()
        daMaster.Fill(dsMaster, tn)
        ' Styling is set before binding, and alternate rows are shaded light sky blue. This
        ' routine makes no disconnect call.
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        dg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue

        dg.DataSource = dsMaster
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

    End Sub
    Public Sub viewTableMaster2(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameMaster = tn
        connectMaster2Database()
        sqlMaster2 = New SqlClient.SqlCommand(sqlst, conMaster2)
        daMaster2 = New SqlClient.SqlDataAdapter
        daMaster2.SelectCommand = sqlMaster2
        ' dsMaster2 holds only the latest result, so a second call discards the table loaded by
        ' the first.
        dsMaster2.Clear()
        daMaster2.Fill(dsMaster2, tn)

        dg.DataSource = dsMaster2
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False

        dg.allowusertodeleterows = False

    End Sub
    Public Sub viewTableMaster4(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameMaster = tn
        connectMaster4Database()
        sqlMaster4 = New SqlClient.SqlCommand(sqlst, conMaster4)
        daMaster4 = New SqlClient.SqlDataAdapter
        daMaster4.SelectCommand = sqlMaster4
        dsMaster4.Clear()
        daMaster4.Fill(dsMaster4, tn)

        dg.DataSource = dsMaster4
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False

        dg.allowusertodeleterows = False

    End Sub
#Region "save"

    ''' <summary>
    ''' Works like viewTableMaster, but against the 11 set of connection, adapter and DataSet, with
    ''' black text and light pink alternate rows.
    ''' </summary>
    Public Sub viewTableMaster11(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameMaster = tn
        connectMasterDatabase11()
        sqlMaster11 = New SqlClient.SqlCommand(sqlst, conMaster11)
        daMaster11 = New SqlClient.SqlDataAdapter
        daMaster11.SelectCommand = sqlMaster11
        dsMaster11.Clear()
        daMaster11.Fill(dsMaster11, tn)

        dg.DataSource = dsMaster11
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False

        dg.allowusertodeleterows = False
        dg.forecolor = Color.Black
        dg.gridcolor = Color.Green
        dg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightPink

    End Sub

    ''' <summary>
    ''' Same flow over OleDb for the client database. It sets tablenameClient, not tablenameMaster,
    ''' and leaves the grid's add and delete flags unchanged.
    ''' </summary>
    Public Sub viewTableClient(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameClient = tn

        connectClientDatabase()

        sqlClient = New OleDb.OleDbCommand(sqlst, conClient)
        daClient = New OleDb.OleDbDataAdapter
        daClient.SelectCommand = sqlClient
        dsClient.Clear()
        daClient.Fill(dsClient, tn)

        dg.forecolor = Color.Chocolate
        dg.DataSource = dsClient
        dg.DataMember = tn
        dg.readonly = True

    End Sub


    Public Sub editTableMaster(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameMaster = tn
        connectMasterDatabase()
        sqlMaster = New SqlClient.SqlCommand(sqlst, conMaster)
        daMaster = New SqlClient.SqlDataAdapter
        ' The command builder derives insert, update and delete commands from the adapter's select
        ' command when they are requested, so attaching it before SelectCommand is set works.
        ' Those commands need the select to return a primary key or unique column.
        cbs = New SqlClient.SqlCommandBuilder(daMaster)
        daMaster.SelectCommand = sqlMaster
        dsMaster.Clear()
        daMaster.Fill(dsMaster, tn)
        dg.forecolor = Color.Green
        dg.gridcolor = Color.Chocolate
        dg.DataSource = dsMaster
        dg.DataMember = tn
        dg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGoldenrodYellow
        ' The grid is editable for existing cells only: adding and deleting rows stay off.
        dg.readonly = False
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

    End Sub

    Public Sub editTableMaster200(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameMaster = tn
        connectMaster200Database()
        ' This reuses the shared sqlMaster field for the 200 connection, replacing whatever
        ' command editTableMaster left there.
        sqlMaster = New SqlClient.SqlCommand(sqlst, conmaster200)
        damaster200 = New SqlClient.SqlDataAdapter
        cbs = New SqlClient.SqlCommandBuilder(damaster200)
        damaster200.SelectCommand = sqlMaster
        dsMaster200.Clear()
        damaster200.Fill(dsMaster200, tn)
        dg.forecolor = Color.Green
        dg.gridcolor = Color.Chocolate
        dg.DataSource = dsMaster200
        dg.DataMember = tn
        dg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGoldenrodYellow
        dg.readonly = False
        dg.allowusertoaddrows = False
        ' This is the only routine here that lets the user delete rows.
        dg.allowusertodeleterows = True

    End Sub

    Public Sub editTableMaster12(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        ' The connection is closed before its ConnectionString is changed, because setting it
        ' while the connection is open raises an error.
        If conMaster12.State = ConnectionState.Open Then conMaster12.Close()
        conMaster12.ConnectionString = m1.CN11
        conMaster12.Open()
        daMaster12 = New OleDb.OleDbDataAdapter(sqlst, conMaster12)
        cmdBuilderserverO = New OleDb.OleDbCommandBuilder(daMaster12)
        dsMaster12.Clear()
        ' Fill leaves a connection that was already open still open, so the close afterwards is
        ' done explicitly.
        daMaster12.Fill(dsMaster12, tn)
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        dg.DataSource = dsMaster12
        dg.datamember = tn
        dg.readonly = False
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False
        dg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGoldenrodYellow
        DisconnectMasterDatabase12()
    End Sub

    Public Sub editTableMaster4x(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        If conMaster10.State = ConnectionState.Open Then conMaster10.Close()
        conMaster10.ConnectionString = m1.CN4
        conMaster10.Open()
        ' editTableMaster4x and editTableMasterp share conMaster10, dsMaster10 and
        ' cmdBuilderserver. A call to either one replaces the other's data and builder.
        daMaster4x = New OleDb.OleDbDataAdapter(sqlst, conMaster10)
        cmdBuilderserver = New OleDb.OleDbCommandBuilder(daMaster4x)
        dsMaster10.Clear()
        daMaster4x.Fill(dsMaster10, tn)
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        dg.DataSource = dsMaster10
        dg.datamember = tn
        dg.readonly = False
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase()
    End Sub


    Public Sub editTableMasterp(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        If conMaster10.State = ConnectionState.Open Then conMaster10.Close()
        ' Only the connection string and the adapter field differ from editTableMaster4x. The same
        ' connection is closed and reopened with m1.CN12.
        conMaster10.ConnectionString = m1.CN12
        conMaster10.Open()
        daMasterx = New OleDb.OleDbDataAdapter(sqlst, conMaster10)
        cmdBuilderserver = New OleDb.OleDbCommandBuilder(daMasterx)
        dsMaster10.Clear()
        daMasterx.Fill(dsMaster10, tn)
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        dg.DataSource = dsMaster10
        dg.datamember = tn
        dg.readonly = False
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase()
    End Sub
#End Region

End Module
