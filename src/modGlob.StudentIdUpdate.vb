' Links a registration to an existing student record, then copies that registration's details into
' the student's row in a second, OLE DB database. Two helpers run an SQL statement against either
' database. updatesid looks up a studid in the SQL Server studentid table by mobile and name, then
' by mail and name, and writes it into registration.sid. It then loads the matching registration
' row and the OLE DB studentid row, copies selected columns across and saves. The module-level
' sqlMaster, daMaster, dsMaster, sqlMaster1, daMaster1, dsMaster1, cmdBuilderClient and dsrClient
' are shared, so each step overwrites what the previous one left in them.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO.File
Imports System.Security.Cryptography
Imports CrystalDecisions.ReportSource
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.WebControls
Partial Module modGlob

    ''' <summary>
    ''' An empty mobile or mail skips its branch. When both are given, both branches run in turn
    ''' with separate lookups, so the mail match is the last one written.
    ''' </summary>
    Public Function updatesid(ByVal mobile, ByVal mail, ByVal name, ByVal regno) As String
        Dim sid As Object = ""
        Dim targetCol, srcCol, regSql, studSql, mailTargetCol, mailSrcCol, mailRegSql, mailStudSql
        If mobile <> "" Then
            connectMasterDatabase()
            sqlMaster = New SqlCommand("select studid from studentid where candidatemobile=@mobile and candidatename = @name", conMaster)
            sqlMaster.Parameters.AddWithValue("@mobile", Convert.ToString(mobile))
            sqlMaster.Parameters.AddWithValue("@name", Convert.ToString(name))
            daMaster = New SqlDataAdapter
            daMaster.SelectCommand = sqlMaster
            dsMaster.Clear()
            ' Reset drops the old schema as well as the rows, so Tables(0) below is the table just
            ' filled.
            dsMaster.Reset()
            daMaster.Fill(dsMaster, "studentid")
            ' Only an exact single match proceeds; zero or several students with this mobile and
            ' name leave everything unchanged.
            If dsMaster.Tables(0).Rows.Count = 1 Then
                sid = dsMaster.Tables(0).Rows(0)(0)
                ' Fill runs this UPDATE through the adapter; it returns no result set, so only its
                ' effect on registration matters.
                sqlMaster = New SqlCommand("update registration set sid=@sid where regno=@regno", conMaster)
                sqlMaster.Parameters.AddWithValue("@sid", dsMaster.Tables(0).Rows(0)(0).ToString)
                sqlMaster.Parameters.AddWithValue("@regno", Convert.ToString(regno))
                daMaster.SelectCommand = sqlMaster
                dsMaster.Clear()
                dsMaster.Reset()
                daMaster.Fill(dsMaster, "registration")
                DisconnectMasterDatabase()
                regSql = "Select * from registration where regno=@regno and candidatemobile=@mobile and sid =@sid"
                ' OLE DB uses positional ? markers, so the parameter name added below is ignored
                ' and only its order counts.
                studSql = "Select * from studentid where studid = ?"
                connectMaster1Database()
                sqlMaster1 = New OleDbCommand(studSql, conMaster1)
                sqlMaster1.Parameters.AddWithValue("@studid", Convert.ToString(sid))
                daMaster1 = New OleDbDataAdapter
                daMaster1.SelectCommand = sqlMaster1
                dsMaster1.Clear()
                dsMaster1.Reset()
                daMaster1.Fill(dsMaster1, "studentid")
                ' The builder derives, from this SELECT, the UPDATE that daMaster1.Update issues
                ' later; that needs the studentid table to expose a key.
                cmdBuilderClient = New OleDbCommandBuilder(daMaster1)
                ' Assumes the OLE DB database already holds a row with this studid; Rows(0) needs
                ' at least one row.
                dsrClient = dsMaster1.Tables(0).Rows(0)
                connectMasterDatabase()
                sqlMaster = New SqlCommand(regSql, conMaster)
                sqlMaster.Parameters.AddWithValue("@regno", Convert.ToString(regno))
                sqlMaster.Parameters.AddWithValue("@mobile", Convert.ToString(mobile))
                sqlMaster.Parameters.AddWithValue("@sid", Convert.ToString(sid))
                daMaster = New SqlDataAdapter
                daMaster.SelectCommand = sqlMaster
                dsMaster.Clear()
                dsMaster.Reset()
                daMaster.Fill(dsMaster, "registration")
                DisconnectMasterDatabase()
                targetCol = 0
                ' Copies registration columns into studentid columns by position, skipping the
                ' listed source indices and the last five columns. Example: source 0 goes to
                ' target 0, sources 1 to 3 are skipped, 4 to 37 fill targets 1 to 34, 38 to 48 are
                ' skipped, and source 49 lands in target 35. Adding or reordering columns in
                ' either table shifts every later mapping.
                For srcCol = 0 To dsMaster.Tables(0).Columns.Count - 6
                    Select Case srcCol
                        Case 1, 2, 3, 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 74, 75, 76, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90, 93, 94, 95, 96, 97, 98, 99, 100, 102, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 115, 116
                        Case Else
                            dsMaster1.Tables(0).Rows(0).Item(targetCol) = dsMaster.Tables(0).Rows(0).Item(srcCol)
                            targetCol = targetCol + 1
                    End Select
                Next
                ' Set after the copy so the looked-up studid replaces whatever the positional copy
                ' wrote into that column.
                dsrClient("studid") = sid
                daMaster1.Update(dsMaster1, "studentid")
                ' Marks the saved row unchanged so a later Update on this DataSet does not resend
                ' it.
                dsrClient.AcceptChanges()
            End If
        End If
        ' Same steps as the mobile branch, matching on candidatemailid instead of candidatemobile.
        If mail <> "" Then
            connectMasterDatabase()
            sqlMaster = New SqlCommand("select studid from studentid where candidatemailid=@mail and candidatename = @name", conMaster)
            sqlMaster.Parameters.AddWithValue("@mail", Convert.ToString(mail))
            sqlMaster.Parameters.AddWithValue("@name", Convert.ToString(name))
            daMaster = New SqlDataAdapter
            daMaster.SelectCommand = sqlMaster
            dsMaster.Clear()
            dsMaster.Reset()
            daMaster.Fill(dsMaster, "studentid")
            If dsMaster.Tables(0).Rows.Count = 1 Then
                sid = dsMaster.Tables(0).Rows(0)(0)
                sqlMaster = New SqlCommand("update registration set sid=@sid where regno=@regno", conMaster)
                sqlMaster.Parameters.AddWithValue("@sid", dsMaster.Tables(0).Rows(0)(0).ToString)
                sqlMaster.Parameters.AddWithValue("@regno", Convert.ToString(regno))
                daMaster.SelectCommand = sqlMaster
                dsMaster.Clear()
                dsMaster.Reset()
                daMaster.Fill(dsMaster, "registration")
                DisconnectMasterDatabase()
                mailRegSql = "Select * from registration where regno=@regno and candidatemailid=@mail and sid =@sid"
                mailStudSql = "Select * from studentid where studid = ?"
                connectMaster1Database()
                sqlMaster1 = New OleDbCommand(mailStudSql, conMaster1)
                sqlMaster1.Parameters.AddWithValue("@studid", Convert.ToString(sid))
                daMaster1 = New OleDbDataAdapter
                daMaster1.SelectCommand = sqlMaster1
                dsMaster1.Clear()
                dsMaster1.Reset()
                daMaster1.Fill(dsMaster1, "studentid")
                cmdBuilderClient = New OleDbCommandBuilder(daMaster1)
                dsrClient = dsMaster1.Tables(0).Rows(0)
                connectMasterDatabase()
                sqlMaster = New SqlCommand(mailRegSql, conMaster)
                sqlMaster.Parameters.AddWithValue("@regno", Convert.ToString(regno))
                sqlMaster.Parameters.AddWithValue("@mail", Convert.ToString(mail))
                sqlMaster.Parameters.AddWithValue("@sid", Convert.ToString(sid))
                daMaster = New SqlDataAdapter
                daMaster.SelectCommand = sqlMaster
                dsMaster.Clear()
                dsMaster.Reset()
                daMaster.Fill(dsMaster, "registration")
                DisconnectMasterDatabase()
                mailTargetCol = 0
                ' Same positional mapping and skip list as the mobile branch; the two lists must
                ' stay identical for both paths to fill studentid the same way.
                For mailSrcCol = 0 To dsMaster.Tables(0).Columns.Count - 6
                    Select Case mailSrcCol
                        Case 1, 2, 3, 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 74, 75, 76, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90, 93, 94, 95, 96, 97, 98, 99, 100, 102, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 115, 116
                        Case Else
                            dsMaster1.Tables(0).Rows(0).Item(mailTargetCol) = dsMaster.Tables(0).Rows(0).Item(mailSrcCol)
                            mailTargetCol = mailTargetCol + 1
                    End Select
                Next
                dsrClient("studid") = sid
                daMaster1.Update(dsMaster1, "studentid")
                dsrClient.AcceptChanges()
            End If
        End If
        ' Every path ends here, so callers get 0 converted to the String "0" whether or not a
        ' match was found.
        Return 0
    End Function

    ''' <summary>
    ''' Runs statement sqlst through the shared adapter into table tn of dsMaster. It relies on
    ''' daMaster already having been created by earlier code. Because there is no Reset, Clear keeps
    ''' the existing table schema.
    ''' </summary>
    Public Sub updatesqlMaster(ByVal sqlst, ByVal tn)
        connectMasterDatabase()
        sqlMaster = New SqlCommand(sqlst, conMaster)
        daMaster.SelectCommand = sqlMaster
        dsMaster.Clear()
        daMaster.Fill(dsMaster, tn)
        DisconnectMasterDatabase()
    End Sub

    ''' <summary>
    ''' Runs sqlst against the Jet database file under App_Path() through a fresh adapter built from
    ''' the connection string, so the adapter opens and closes its own connection. The DataSet is
    ''' local, so only the statement's effect on the database remains after the call.
    ''' </summary>
    Public Sub updatesqlclient(ByVal sqlst, ByVal tname)
        Dim con As OleDbConnection
        Dim da As OleDbDataAdapter
        Dim ds As DataSet
        Dim constr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "\sample.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        con = New OleDbConnection(constr)
        ds = New DataSet
        da = New OleDbDataAdapter(sqlst, constr)
        da.Fill(ds, tname)
    End Sub

End Module
