' Opens and closes a set of shared module-level database connections and loads query results into
' grids. Each connect routine closes its connection if it is open, points it at one of the shared
' connection strings and reopens it. It records the outcome in the shared SERVERALIVE flag, which
' callers read afterwards instead of catching exceptions. The viewTable routines build on this:
' they connect, run a select statement through a new data adapter into a module-level dataset
' under a caller-supplied table name, bind a grid to that table in read-only mode, and then call a
' disconnect routine. The disconnect routines each close one connection and show a caught error in
' a message box rather than passing it on.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Module modGlob








    ''' <summary>
    ''' Reconnects conMaster10 using CN8 and reports the result only through SERVERALIVE, since
    ''' every exception is swallowed here.
    ''' </summary>
    Public Sub connectMaster10Database()
        Try
            ' ADO.NET does not allow a connection string to be replaced while the connection is
            ' open, so an open connection is closed first; a repeat call therefore drops and
            ' reopens the connection instead of failing.
            If conMaster10.State = ConnectionState.Open Then conMaster10.Close()
            conMaster10.ConnectionString = CN8
            conMaster10.Open()
            ' SERVERALIVE reflects only the most recent connect attempt, because each connect
            ' routine overwrites it.
            If conMaster10.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    ''' <summary>
    ''' Same reconnect pattern as connectMaster10Database, but with CN9, the string conMaster9 also
    ''' uses.
    ''' </summary>
    Public Sub connectMaster7Database()
        Try
            If conMaster7.State = ConnectionState.Open Then conMaster7.Close()
            conMaster7.ConnectionString = CN9
            conMaster7.Open()
            If conMaster7.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' Uses CN4, the same string connectMaster1Database gives conMaster1.
    ''' </summary>
    Public Sub connectMaster6Database()
        Try
            If conMaster6.State = ConnectionState.Open Then conMaster6.Close()
            conMaster6.ConnectionString = CN4
            conMaster6.Open()
            If conMaster6.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    ''' <summary>
    ''' conmaster200, conMaster2, conMaster4, conMaster100, conMaster101 and conMaster3 are all
    ''' pointed at CN3, and connectMaster5b points conMaster5 there too; each is still a separate
    ''' connection object with its own open or closed state.
    ''' </summary>
    Public Sub connectMaster200Database()
        Try
            If conmaster200.State = ConnectionState.Open Then conmaster200.Close()
            conmaster200.ConnectionString = CN3
            conmaster200.Open()
            If conmaster200.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub


    Public Sub connectMaster2Database()
        Try
            If conMaster2.State = ConnectionState.Open Then conMaster2.Close()
            conMaster2.ConnectionString = CN3
            conMaster2.Open()
            If conMaster2.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMaster4Database()
        Try
            If conMaster4.State = ConnectionState.Open Then conMaster4.Close()
            conMaster4.ConnectionString = CN3
            conMaster4.Open()

            If conMaster4.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    Public Sub connectMaster9Database()
        Try
            If conMaster9.State = ConnectionState.Open Then conMaster9.Close()
            conMaster9.ConnectionString = CN9
            conMaster9.Open()
            If conMaster9.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    ''' <summary>
    ''' Called by viewTableMastert just before its query runs on conMaster100.
    ''' </summary>
    Public Sub connectMaster100()
        Try
            If conMaster100.State = ConnectionState.Open Then conMaster100.Close()
            conMaster100.ConnectionString = CN3
            conMaster100.Open()
            If conMaster100.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' On success this routine leaves SERVERALIVE as it was; the flag is only set here when opening
    ''' throws, and then it becomes False.
    ''' </summary>
    Public Sub connectMaster101()
        Try
            If conMaster101.State = ConnectionState.Open Then conMaster101.Close()
            conMaster101.ConnectionString = CN3
            conMaster101.Open()
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' conMaster5 is shared with connectMaster5b, which points it at CN3 instead of CN10; each view
    ''' routine reconnects it to its own string right before querying.
    ''' </summary>
    Public Sub connectMaster5Database()
        Try
            If conMaster5.State = ConnectionState.Open Then conMaster5.Close()
            conMaster5.ConnectionString = CN10
            conMaster5.Open()
            If conMaster5.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub


    Public Sub connectMaster5b()
        Try
            If conMaster5.State = ConnectionState.Open Then conMaster5.Close()
            conMaster5.ConnectionString = CN3
            conMaster5.Open()
            If conMaster5.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub


    ''' <summary>
    ''' Uses CN10, the same string connectMaster5Database gives conMaster5.
    ''' </summary>
    Public Sub connectMaster8Database()
        Try
            If conMaster8.State = ConnectionState.Open Then conMaster8.Close()
            conMaster8.ConnectionString = CN10
            conMaster8.Open()
            If conMaster8.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If

        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    Public Sub connectMaster3Database()
        Try
            If conMaster3.State = ConnectionState.Open Then conMaster3.Close()
            conMaster3.ConnectionString = CN3
            conMaster3.Open()
            If conMaster3.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub

    Public Sub connectMaster1Database()
        Try
            If conMaster1.State = ConnectionState.Open Then conMaster1.Close()
            conMaster1.ConnectionString = CN4
            conMaster1.Open()
            If conMaster1.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub


    ''' <summary>
    ''' Opens conClient only when it is fully Closed, so repeat calls leave an open connection and
    ''' its string untouched. A failure here is fatal: the error is shown and End stops the whole
    ''' application immediately.
    ''' </summary>
    Public Sub connectClientDatabase()
        Try
            If conClient.State = ConnectionState.Closed Then
                conClient.ConnectionString = CN2
                conClient.Open()
            End If
        Catch ex As Exception
            MessageBox.Show("Error connecting to the Client database" & ex.Message, "Error Database Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Each disconnect routine closes one connection; closing one that is already closed does
    ''' nothing. Only SqlException is caught, so any other exception type reaches the caller.
    ''' </summary>
    Public Sub DisconnectMstse()
        Try
            conMstse.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMasterDatabase13()
        Try
            conMaster13.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMasterDatabase50()
        Try
            conMaster50.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMasterDatabase51()
        Try
            conMaster51.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMasterDatabase100()
        Try
            conMaster100.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMasterDatabase101()
        Try
            conMaster101.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMasterDatabase14()
        Try
            conMaster14.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMasterDatabase12()
        Try
            conMaster12.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMaster15Database()
        Try
            conMaster15.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMaster10Database()
        Try
            conMaster10.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMaster8Database()
        Try
            conMaster8.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    Public Sub DisconnectMasterDatabase()
        Try
            conMaster.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMasterDatabase11()
        Try
            conMaster11.Close()
        Catch myerror As SqlException
            MsgBox(myerror.Message)
        End Try
    End Sub

    ''' <summary>
    ''' From here on the handlers catch Exception, so every error from Close is shown in a message
    ''' box and none reaches the caller.
    ''' </summary>
    Public Sub DisconnectMaster1Database()
        Try
            conMaster1.Close()
        Catch myerror As Exception
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMaster9Database()
        Try
            conMaster9.Close()
        Catch myerror As Exception
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMaster7Database()
        Try
            conMaster7.Close()
        Catch myerror As Exception
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMaster6Database()
        Try
            conMaster6.Close()
        Catch myerror As Exception
            MsgBox(myerror.Message)
        End Try
    End Sub
    Public Sub DisconnectMaster4Database()
        Try
            conMaster4.Close()
        Catch myerror As Exception
            MsgBox(myerror.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only OleDbException is caught here; other errors from Close pass to the caller.
    ''' </summary>
    Public Sub DisconnectClientDatabase()
        Try
            conClient.Close()

        Catch myerror As OleDbException

            MessageBox.Show(myerror.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The parameters have no declared type, so they are Object and every member used on dg is
    ''' resolved at run time. dg must expose DataSource, DataMember and the colour and permission
    ''' properties set below, or the call fails when that line runs.
    ''' </summary>
    Public Sub viewTableMasterp(ByVal sqlst, ByVal tn, ByVal dg)
        ' tablenameMaster and sqlMaster are module-level and are overwritten by every view call,
        ' so afterwards they describe only the latest one.
        tablenameMaster = tn
        ' SERVERALIVE is not checked before the query runs.
        connectMaster5Database()
        sqlMaster = New SqlCommand(sqlst, conMaster5)
        daMaster5 = New SqlDataAdapter
        daMaster5.SelectCommand = sqlMaster
        ' Clear empties every table in dsMaster5, not just tn, so rows loaded by an earlier call
        ' under another table name are dropped too. Fill then loads the result as table tn, which
        ' DataMember selects.
        dsMaster5.Clear()
        ' The connection is already open, so Fill leaves it open after reading.
        daMaster5.Fill(dsMaster5, tn)
        dg.DataSource = dsMaster5
        dg.DataMember = tn
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        ' Together with the two settings below, this stops the user from editing, adding or
        ' deleting rows of the bound table through the grid.
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase()
    End Sub

    ''' <summary>
    ''' Same steps as viewTableMasterp, except that conMaster5 is reconnected with CN3 through
    ''' connectMaster5b and the grid colours are left unchanged.
    ''' </summary>
    Public Sub viewTableMasterb(ByVal sqlst, ByVal tn, ByVal dg)
        tablenameMaster = tn
        connectMaster5b()
        sqlMaster = New SqlCommand(sqlst, conMaster5)
        daMaster5 = New SqlDataAdapter
        daMaster5.SelectCommand = sqlMaster
        dsMaster5.Clear()
        daMaster5.Fill(dsMaster5, tn)
        dg.DataSource = dsMaster5
        dg.DataMember = tn

        dg.readonly = True

        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase()
    End Sub
    ''' <summary>
    ''' Runs the query on conMaster100 into dsMaster100 and closes that same connection afterwards,
    ''' so conMaster5 and dsMaster5 are not touched.
    ''' </summary>
    Public Sub viewTableMastert(ByVal sqlst, ByVal tn, ByVal dg)
        tablenameMaster = tn
        connectMaster100()
        sqlMaster = New SqlCommand(sqlst, conMaster100)
        daMaster100 = New SqlDataAdapter
        daMaster100.SelectCommand = sqlMaster
        ' Clearing first keeps rows from a previous call from accumulating when the same table
        ' name is filled again.
        dsMaster100.Clear()
        daMaster100.Fill(dsMaster100, tn)
        dg.DataSource = dsMaster100
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase100()
    End Sub
    ''' <summary>
    ''' Like viewTableMastert but on conMaster101 and dsMaster101, with the colours viewTableMasterp
    ''' applies. connectMaster101 does not set SERVERALIVE to True, so on success the flag keeps its
    ''' previous value.
    ''' </summary>
    Public Sub viewTableMastert1(ByVal sqlst, ByVal tn, ByVal dg)
        tablenameMaster = tn
        connectMaster101()
        sqlMaster = New SqlCommand(sqlst, conMaster101)
        daMaster101 = New SqlDataAdapter
        daMaster101.SelectCommand = sqlMaster
        dsMaster101.Clear()
        daMaster101.Fill(dsMaster101, tn)
        dg.DataSource = dsMaster101
        dg.DataMember = tn
        dg.forecolor = Color.Chocolate
        dg.gridcolor = Color.Green
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False

        DisconnectMasterDatabase101()
    End Sub
End Module
