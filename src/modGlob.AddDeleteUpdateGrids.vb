' Loads the result of a SQL query into a shared dataset and binds it to a grid control in a chosen
' mode: view-only, cell editing, adding rows, deleting rows, or full update. There are three data
' paths: conMaster10 over OLE DB (with CN12 or CN4) into dsMaster10, conMaster over SqlClient into
' dsMaster, and conClient over OLE DB into dsClient. Each grid method detaches the grid, clears
' the dataset, fills it under the table name tn, rebinds it, sets colours and sets the ReadOnly
' and AllowUserToAdd/DeleteRows flags. Datasets and adapters are module-level, so each call
' replaces what earlier grids on the same dataset showed. deleteTableMaster and updateTableMaster
' reuse daMaster, so addTableMaster must have created it first.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Module modGlob

    ''' <summary>
    ''' The parameters have no declared type, so they are Object and every member call on dg is
    ''' late-bound, which requires Option Strict Off. This method gives a read-only view through
    ''' CN12.
    ''' </summary>
    Public Sub viewTableMasterp1(sqlst, tn, dg)
        With dg
            ' Unbinding first keeps the grid from staying attached to a dataset that is about to
            ' be cleared and refilled.
            .datasource = Nothing
        End With

        ' ConnectionString can only be changed while the connection is closed; setting it on an
        ' open OleDbConnection throws.
        If conMaster10.State = ConnectionState.Open Then
            conMaster10.Close()
        End If

        conMaster10.ConnectionString = CN12
        conMaster10.Open()

        daMasterx = New OleDbDataAdapter(sqlst, conMaster10)

        ' The builder derives insert, update and delete commands from the select text for a later
        ' adapter Update. Update and delete commands need the query to return a key or unique
        ' column.
        cmdBuilderserver = New OleDbCommandBuilder(daMasterx)

        ' Clear empties every table in dsMaster10, not only tn. Any other grid bound to this
        ' dataset goes blank.
        dsMaster10.Clear()

        ' Fill creates table tn if it is missing. Because the dataset was just cleared, the table
        ' holds only this query's rows.
        daMasterx.Fill(dsMaster10, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsMaster10
            ' DataMember must match the table name passed to Fill, or the grid shows nothing.
            .datamember = tn

            .readonly = True
            .allowusertoaddrows = False
            .allowusertodeleterows = False
        End With

        ' The dataset is disconnected from the database, so the grid keeps its rows after the
        ' connection closes.
        DisconnectMasterDatabase()
    End Sub

    ''' <summary>
    ''' Same steps as viewTableMasterb1 through CN4, but cells can be edited; rows cannot be added
    ''' or removed.
    ''' </summary>
    Public Sub editTableMasterb(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        If conMaster10.State = ConnectionState.Open Then
            conMaster10.Close()
        End If

        conMaster10.ConnectionString = CN4
        conMaster10.Open()

        daMasterx = New OleDbDataAdapter(sqlst, conMaster10)

        cmdBuilderserver = New OleDbCommandBuilder(daMasterx)

        dsMaster10.Clear()

        daMasterx.Fill(dsMaster10, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsMaster10
            .datamember = tn

            ' Edits change only dsMaster10; nothing in this method writes them back to the
            ' database.
            .readonly = False
            .allowusertoaddrows = False
            .allowusertodeleterows = False
        End With

        DisconnectMasterDatabase()
    End Sub

    Public Sub viewTableMasterb1(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        If conMaster10.State = ConnectionState.Open Then
            conMaster10.Close()
        End If

        conMaster10.ConnectionString = CN4
        conMaster10.Open()

        daMasterx = New OleDbDataAdapter(sqlst, conMaster10)

        cmdBuilderserver = New OleDbCommandBuilder(daMasterx)

        dsMaster10.Clear()

        daMasterx.Fill(dsMaster10, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsMaster10
            .datamember = tn

            .readonly = True
            .allowusertoaddrows = False
            .allowusertodeleterows = False
        End With

        DisconnectMasterDatabase()
    End Sub

    ''' <summary>
    ''' Client path: the table name is stored in module state before connecting. No command builder
    ''' is attached to daClient here.
    ''' </summary>
    Public Sub editTableClient(sqlst, tn, dg)

        With dg
            .datasource = Nothing
        End With


        tablenameClient = tn
        connectClientDatabase()

        sqlClient = New OleDbCommand(sqlst, conClient)
        daClient = New OleDbDataAdapter
        daClient.SelectCommand = sqlClient

        dsClient.Clear()

        daClient.Fill(dsClient, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsClient
            .DataMember = tn

            .readonly = False
            .allowusertoaddrows = False
            .allowusertodeleterows = False
        End With

    End Sub

    ''' <summary>
    ''' SqlClient path for adding rows. It uses the reversed colour pair (green text, chocolate grid
    ''' lines), like the other dsMaster methods.
    ''' </summary>
    Public Sub addTableMaster(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        tablenameMaster = tn
        connectMasterDatabase()

        sqlMaster = New SqlCommand(sqlst, conMaster)
        ' This is the only place in the module that creates daMaster; deleteTableMaster and
        ' updateTableMaster reuse this instance.
        daMaster = New SqlDataAdapter
        daMaster.SelectCommand = sqlMaster

        dsMaster.Clear()

        daMaster.Fill(dsMaster, tn)
        With dg
            dg.forecolor = Color.Green
            dg.gridcolor = Color.Chocolate
            .DataSource = dsMaster
            .DataMember = tn
            .readonly = False
            ' Allowing added rows shows an empty new-row line at the bottom of the grid.
            .allowusertoaddrows = True
            .allowusertodeleterows = False
        End With


    End Sub

    Public Sub addTableClient(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        tablenameClient = tn
        connectClientDatabase()

        sqlClient = New OleDbCommand(sqlst, conClient)
        daClient = New OleDbDataAdapter
        daClient.SelectCommand = sqlClient

        dsClient.Clear()

        daClient.Fill(dsClient, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsClient
            .DataMember = tn
            .readonly = False
            .allowusertoaddrows = True
            .allowusertodeleterows = False
        End With


    End Sub

    ''' <summary>
    ''' Cells are read-only but rows can be deleted, so removals are the only change a user can
    ''' make.
    ''' </summary>
    Public Sub deleteTableMaster(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        tablenameMaster = tn
        connectMasterDatabase()

        sqlMaster = New SqlCommand(sqlst, conMaster)

        ' Only the select command of the existing adapter is replaced; no new adapter is created.
        daMaster.SelectCommand = sqlMaster

        dsMaster.Clear()


        daMaster.Fill(dsMaster, tn)

        With dg
            dg.forecolor = Color.Green
            dg.gridcolor = Color.Chocolate
            .DataSource = dsMaster
            .DataMember = tn
            .readonly = True
            .allowusertoaddrows = False
            .allowusertodeleterows = True
        End With

    End Sub

    ''' <summary>
    ''' Unlike deleteTableMaster, cells stay editable here as well as deletable.
    ''' </summary>
    Public Sub deleteTableClient(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With
        tablenameClient = tn
        connectClientDatabase()
        sqlClient = New OleDbCommand(sqlst, conClient)

        daClient = New OleDbDataAdapter
        daClient.SelectCommand = sqlClient

        dsClient.Clear()

        daClient.Fill(dsClient, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsClient
            .DataMember = tn

            .readonly = False
            .allowusertoaddrows = False
            .allowusertodeleterows = True
        End With

    End Sub

    ''' <summary>
    ''' Enables editing, adding and deleting at once, then disconnects after binding.
    ''' </summary>
    Public Sub updateTableMaster(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        tablenameMaster = tn
        connectMasterDatabase()

        sqlMaster = New SqlCommand(sqlst, conMaster)
        daMaster.SelectCommand = sqlMaster

        dsMaster.Clear()

        daMaster.Fill(dsMaster, tn)

        With dg
            dg.forecolor = Color.Green
            dg.gridcolor = Color.Chocolate
            .DataSource = dsMaster
            .DataMember = tn
            .readonly = False
            .allowusertoaddrows = True
            .allowusertodeleterows = True
        End With

        DisconnectMasterDatabase()

    End Sub

    ''' <summary>
    ''' Client counterpart of updateTableMaster, without a disconnect step.
    ''' </summary>
    Public Sub updateTableClient(sqlst, tn, dg)
        With dg
            .datasource = Nothing
        End With

        tablenameClient = tn
        connectClientDatabase()

        sqlClient = New OleDbCommand(sqlst, conClient)

        daClient = New OleDbDataAdapter
        daClient.SelectCommand = sqlClient

        dsClient.Clear()

        daClient.Fill(dsClient, tn)
        With dg
            dg.forecolor = Color.Chocolate
            dg.gridcolor = Color.Green
            .DataSource = dsClient
            .DataMember = tn

            .readonly = False
            .allowusertoaddrows = True
            .allowusertodeleterows = True
        End With

    End Sub

    ''' <summary>
    ''' Returns the AppDomain base directory, which for a desktop executable is the folder it was
    ''' started from.
    ''' </summary>
    Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function

End Module
