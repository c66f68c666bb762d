' Imports an exam results spreadsheet into SQL Server as a chain of steps started from one button.
' On load the form checks that the required tables, a view, a procedure and a linked server entry
' exist, then lists recent test dates. Button4_Click needs a chosen date, asks for a workbook,
' checks that Sheet1 has the 45 expected column names in order, and stores the row count in
' totrows. Excel2Local, Local2Public and Deleteexisting then run in that order, each calling the
' next at its end and each showing its own translucent progress form. They share strFilename,
' errormessage and the dsMasterL results with the helpers they call.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class exampanel

    ''' <summary>
    ''' Shown only when the column check fails, where it lists each required name beside the name
    ''' found at that position.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Row count of Sheet1 plus one, set by Button4_Click and shown as the total in the step 2
    ''' progress text; for example, 120 data rows give 121.
    ''' </summary>
    Dim totrows
    Private Sub exampanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Each check reads its answer from dsMasterL.Tables(0), and zero rows means the named
            ' object is absent, so the user is told which one.
            tempsqlL("SELECT * FROM sys.tables WHERE name = 'testtest'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Temp table not found.")
                Me.Close()
            End If
            tempsqlL("SELECT * FROM sys.tables WHERE name = 'ErrInvalid'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Temp Error table not found.")
                Me.Close()
            End If

            tempsqlL("SELECT * FROM sys.tables WHERE name = 'programs'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Programs table not found.")
                Me.Close()
            End If
            tempsqlL("SELECT * FROM sys.tables WHERE name = 'testcentres'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Testcentres table not found.")
                Me.Close()
            End If
            tempsqlL("  SELECT * FROM sys.objects WHERE name = 'Invalidcheck'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Error check Procedure not found.")
                Me.Close()
            End If

            tempsqlL("SELECT * FROM sys.views WHERE name = 'testtestv'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Temp table view not found.")
                Me.Close()
            End If

            ' sysservers lists linked servers, and step 2 inserts through this same server name,
            ' so the entry has to exist before an import.
            tempsqlL("select * from master.dbo.sysservers  where srvname='centraldb.example'", "xy")
            If dsMasterL.Tables(0).Rows.Count = 0 Then
                MsgBox("Central Server Link not found.")
                Me.Close()
            End If
            ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
            ERPHOME.Change_Resolution(Me, True)     'Alter resolution

            ' Offers only schedule dates in the 45 days before now, newest first; the text chosen
            ' in ctest gates Button4_Click.
            tempsql("select distinct testdate from schedules where testdate<getdate()  and testdate>getdate()-45 order by testdate desc", "testresults")
            If dsMaster2.Tables(0).Rows.Count > 0 Then
                ctest.Items.Clear()
                Dim x As Date
                Dim I
                For I = 0 To dsMaster2.Tables(0).Rows.Count - 1
                    x = Convert.ToDateTime(dsMaster2.Tables(0).Rows(I)(0))
                    ' Each distinct date is listed in day, short month, year form.
                    ctest.Items.Add(x.ToString("dd MMM yyyy"))
                Next I
            End If

        Catch ex As Exception
            ' Any exception during the checks or while filling the list closes the form without a
            ' message.
            Me.Close()
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim dbConnection As New OleDbConnection
        Dim DbComm As OleDbCommand
        Dim DbDataAdapter As OleDbDataAdapter = New OleDbDataAdapter()
        Dim DbCommBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()
        Dim DbDataSet As DataSet = New DataSet()
        DbComm = New OleDbCommand()
        Dim Ds As New DataSet
        Dim ja
        ja = 0
        ' Nothing runs until a test date has been picked or typed.
        If Trim(ctest.Text) = "" Then Exit Sub

        Dim ofd As New OpenFileDialog
        With ofd
            .InitialDirectory = "C:\"
            .DefaultExt = "*.xls"
            If .ShowDialog = DialogResult.OK Then
                ' strFilename is read again by Excel2Local, so it must still hold this path when
                ' the steps start.
                strFilename = .FileName
            Else
                Exit Sub
            End If
        End With

        ' Any path containing ".xlsx", in any case, uses the ACE provider. Every other file,
        ' including ".xls", uses Jet. Excel2Local repeats this test and must stay in step with it.
        If InStr(strFilename, ".xlsx", CompareMethod.Text) > 0 Then
            dbConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFilename & ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
        Else
            dbConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilename & ";Extended Properties=""Excel 8.0;HDR=Yes"""
        End If

        Try
            dbConnection.Open()
            ' Only the first row is fetched, because with HDR=Yes the headers are all the check
            ' needs; a missing Sheet1 or a locked file fails the open or the fill and lands in the
            ' catch.
            DbComm = New OleDbCommand("Select top 1  * from [Sheet1$]", dbConnection)
            DbDataAdapter.SelectCommand = DbComm
            Ds.Clear()
            DbDataAdapter.Fill(Ds, "s1")
        Catch ex As Exception
            MessageBox.Show(" Sheet Name should be Sheet1 or Excel file is opened.")
            dbConnection.Close()
            Exit Sub
        End Try
        lblstatus.Text = "Checking Column Names........"
        Application.DoEvents()
        ' Required headers in required order. Local2Public's strv lists the same 45 names in the
        ' same order, so the two lists must change together.
        Dim ExcelCols() As Object = {"regno", "name", "subjects", "outof", "scores", "status", "Scorecardheader", "ScoreCardFooter", "progoffheader", "progofffooter", "programsoffered", "ProgramFooter", "waiverheads", "Centresoffered", "validtillA", "centresA1", "waiversA1", "centresA2", "waiversA2", "centresA3", "waiversA3", "validtillB", "centresB1", "waiversB1", "centresB2", "waiversB2", "centresB3", "waiversB3", "validtillC", "centresC1", "waiversC1", "centresC2", "waiversC2", "centresC3", "waiversC3", "hostelwaiver", "cash", "remark", "ReportFooter", "joined", "fremark", "fcat", "sp", "reattempt", "TestDate"}

        ' Each array has room for 101 entries; xx holds the header found and xx1 the name required
        ' at that position.
        Dim xx(100), xx1(100) As String
        Dim ix, tc
        ix = 0
        tc = 0
        For ix = 0 To Ds.Tables("s1").Columns.Count - 1

            ' Headers are compared by position and without regard to case. For example, "REGNO" at
            ' index 0 counts as a match, while "name" at index 0 is recorded as a mismatch against
            ' "regno".
            If ix < ExcelCols.Length AndAlso UCase(ExcelCols(ix)) = UCase(Ds.Tables("s1").Columns.Item(ix).ToString()) Then
                tc = tc + 1
            Else
                xx(ja) = Ds.Tables("s1").Columns.Item(ix).ToString()
                ' A column past the 45th has no required name, so an empty string is shown for it.
                xx1(ja) = If(ix < ExcelCols.Length, ExcelCols(ix), "")
                ja = ja + 1
            End If

        Next
        If dbConnection.State = ConnectionState.Open Then
            dbConnection.Close()
        End If
        ' tc counts exact positional matches, so it must reach 45. For example, a sheet with 44
        ' matching columns and one missing gives tc = 44 and stops the import. A column past the
        ' 45th is a mismatch (ja > 0) and stops it too.
        If tc <> ExcelCols.Length Or ja > 0 Then
            lblstatus.Text = "The Column name in Excel Sheet is not in the required order."
            Application.DoEvents()

            DataGridView1.DataSource = Nothing
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("Column Name", "Required Column Name")
            DataGridView1.Columns.Add("Column Name1", "Column Name Present in Excel Sheet")
            DataGridView1.ReadOnly = True


            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            Dim fontName As String = "Microsoft Sans Serif"
            Dim fontSize As Integer = 10

            Dim columnStyle As New Font(fontName, fontSize, FontStyle.Bold)
            DataGridView1.Columns(0).DefaultCellStyle.Font = columnStyle
            DataGridView1.Columns(1).DefaultCellStyle.Font = columnStyle

            ' Adds rows 0 to ja, each pairing a required name with the name found.
            For ix = 0 To ja
                DataGridView1.RowCount = DataGridView1.RowCount + 1
                DataGridView1(0, ix).Value = xx1(ix)
                DataGridView1(1, ix).Value = xx(ix)
            Next
            DataGridView1.Refresh()
            DataGridView1.Visible = True
            Exit Sub
        End If
        lblstatus.Text = "Preparing Excel Sheet to Import......"
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        If dbConnection.State = ConnectionState.Open Then
            dbConnection.Close()
        End If
        ' Sheet1 is read again in full, but only its row count is used here, because Excel2Local
        ' has the server load the data itself.
        dbConnection.Open()
        DbComm = New OleDbCommand("Select  * from [Sheet1$]", dbConnection)
        DbDataAdapter.SelectCommand = DbComm
        Ds.Clear()
        DbDataAdapter.Fill(Ds, "s1")
        totrows = (Ds.Tables("s1").Rows.Count) + 1
        If dbConnection.State = ConnectionState.Open Then
            dbConnection.Close()
        End If
        If dbConnection.State = ConnectionState.Open Then
            dbConnection.Close()
        End If
        Try

            Excel2Local()
        Catch ex As Exception
            ' Any exception that escapes the chain of steps is reported here under the step 1
            ' label.
            MsgBox("Error in step 1 of 7." & ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Step 1 has the SQL Server read Sheet1 into TestTest through OpenDataSource. The Invalidcheck
    ''' procedure is then run, and rows whose regno appears in ErrInvalid are removed before step 2.
    ''' </summary>
    Sub Excel2Local()
        Dim form1 As New Form()
        form1.Size = New Size(500, 500)
        form1.Location = New Point(600, 100)
        form1.Name = "Sample2"
        form1.Text = "STEP 1/7 Converting Excel sheet into Table"
        form1.StartPosition = FormStartPosition.CenterScreen
        form1.WindowState = FormWindowState.Maximized
        ' A half-transparent, maximised window serves as the progress overlay, and with ControlBox
        ' off it has no close box.
        form1.Opacity = 0.5
        form1.ControlBox = False
        Dim label1 As New Label()
        label1.AutoSize = False
        label1.Location = New Point(500, 400)
        label1.Size = New Size(500, 100)
        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim columnStyle As New Font(fontName, fontSize, FontStyle.Bold)
        label1.Font = columnStyle

        Dim btn As New Button()
        btn.Text = "Close"
        AddHandler btn.Click, AddressOf closebtn_Click

        label1.Text = "Initiating STEP 1 of 7"
        form1.Controls.Add(label1)

        form1.Show()
        label1.Refresh()
        form1.Refresh()
        ' DoEvents lets the overlay paint before the long SQL calls block the UI thread.
        Application.DoEvents()
        Try
            ' Emptying TestTest first means the table holds only this workbook's rows.
            tempsqlL("TRUNCATE TABLE TestTest", "tr1")
            errormessage = ""
            If InStr(strFilename, ".xlsx", CompareMethod.Text) > 0 Then
                ' Single quotes in the path are doubled because the path sits inside a T-SQL
                ' string literal, so ab'c becomes ab''c. OpenDataSource opens the file from the
                ' SQL Server process, so that process must be able to reach the path.
                tempsqlL("INSERT INTO TestTest select *  FROM OpenDataSource( 'Microsoft.ACE.OLEDB.12.0', 'Data Source=" & Replace(strFilename, "'", "''") & ";User ID=Admin;Password=;Extended properties=Excel 12.0 Xml')...Sheet1$", "sh1")
            Else
                tempsqlL("INSERT INTO [TestTest] SELECT * FROM OpenDataSource( 'Microsoft.Jet.OLEDB.4.0', 'Data Source=" & Replace(strFilename, "'", "''") & ";User ID=Admin;Password=;Extended properties=Excel 8.0')...Sheet1$", "sh1")
            End If

            ' errormessage is cleared before the insert. If it is non-empty afterwards, the
            ' method returns before Local2Public, so no later step runs.
            If errormessage <> "" Then
                MsgBox("Terminating the Process due to " & errormessage)
                errormessage = ""
                form1.Close()
                Exit Sub
            End If

            label1.Text = "STEP 1 of 7 Completed."
            label1.Refresh()
            form1.Refresh()
            Application.DoEvents()

            ' Cleared so that the count below reflects only what Invalidcheck finds for this load.
            tempsqlL("TRUNCATE TABLE  ErrInvalid", "E1")
            label1.Text = "Verifying STEP 1 of 7 ...."
            label1.Refresh()
            form1.Refresh()
            Application.DoEvents()


            ' Invalidcheck runs as a stored procedure over CN3, and the code then reads ErrInvalid
            ' to see which rows were flagged.
            Dim scon As SqlConnection = New SqlConnection(CN3)
            Dim scmd As SqlCommand = New SqlCommand()
            scmd.CommandType = CommandType.StoredProcedure
            scmd.CommandText = "Invalidcheck"
            scmd.Connection = scon
            scon.Open()
            scmd.ExecuteNonQuery()
            scon.Close()
            label1.Text = "STEP 1 of 7 verification Completed. "
            label1.Refresh()
            form1.Refresh()
            Application.DoEvents()


            tempsqlL("Select count(*) from ErrInvalid ", "s1")
            ' Flagged rows are deleted from TestTest and Button5 is shown, while the import goes
            ' on with the remaining rows.
            If dsMasterL.Tables(0).Rows(0)(0) > 0 Then
                tempsqlL("DELETE FROM TestTest where regno in (Select regno from ErrInvalid)", "E2")
                Button5.Visible = True
            End If

            form1.Close()
        Catch ex As Exception
            MsgBox("Error in step 1 of 7 " & Strings.Left(ex.Message, 150))
            form1.Close()
            Exit Sub
        End Try
        ' This is reached only after the try block completes, so unverified rows never go on to
        ' step 2.
        Local2Public()
    End Sub
    ''' <summary>
    ''' Step 2 copies the checked rows from the testtestv view to testtest on the linked central
    ''' server, taking a window of 100 RANK values per insert.
    ''' </summary>
    Sub Local2Public()
        Dim form1 As New Form()
        form1.Size = New Size(500, 500)
        form1.Location = New Point(600, 100)
        form1.Name = "Sample2"
        form1.Text = "STEP 2/7  Moving Data to Central Server "
        form1.StartPosition = FormStartPosition.CenterScreen
        form1.WindowState = FormWindowState.Maximized
        form1.Opacity = 0.5
        form1.ControlBox = False
        Dim label1 As New Label()
        label1.AutoSize = False
        label1.Location = New Point(10, 400)
        label1.Size = New Size(500, 600)
        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim columnStyle As New Font(fontName, fontSize, FontStyle.Bold)
        label1.Font = columnStyle

        Dim btn As New Button()
        btn.Text = "Close"
        AddHandler btn.Click, AddressOf closebtn_Click

        label1.Text = "Initiating STEP 2 of 7"
        form1.Controls.Add(label1)

        form1.Show()
        label1.Refresh()
        form1.Refresh()
        Application.DoEvents()
        Try
            ' This call goes through tempsqlP rather than tempsqlL, emptying testtest there before
            ' the batches arrive.
            tempsqlP("TRUNCATE TABLE [testtest]", "E1")

            tempsqlL("Select count(*) from testtestv", "t1")

            Dim lr, ur, ct
            lr = 0
            ur = 100
            ' ct is the row count of testtestv and bounds the RANK windows below.
            ct = dsMasterL.Tables("t1").Rows(0)(0)

            Dim strv
            strv = "regno,Name,subjects,outof,scores,status,scorecardheader,scorecardfooter,progoffheader,progofffooter,programsoffered,programfooter,waiverheads,centresoffered,validtillA,centresA1,waiversA1,centresA2,waiversA2,centresA3,waiversA3,validtillB,centresB1,waiversB1,centresB2,waiversB2,centresB3,waiversB3,validtillC,centresC1,waiversC1,centresC2,waiversC2,centresC3,waiversC3,hostelwaiver,cash,remark,reportfooter,joined,fremark,fcat,sp,reattempt,testdate"
            ' Each pass copies rows with RANK in (lr, ur] and then moves the window up by 100. For
            ' ct = 150, passes run with lr = 0, 100 and 200, and the loop ends at lr = 300.
            While lr < ct + 100
                errormessage = ""
                tempsqlL("INSERT INTO [centraldb.example].[solrenor_azure].[dbo].[testtest] SELECT " & strv & " FROM [TestTestv] WHERE RANK>" & lr & " AND RANK<=" & ur, "xx")
                ' A failed batch returns here, so steps 3 onward do not run, while rows from
                ' earlier batches stay on the central server.
                If errormessage <> "" Then
                    MsgBox("Terminating the Process due to " & errormessage)
                    errormessage = ""
                    form1.Close()
                    Exit Sub
                End If
                lr = ur
                ur = ur + 100
                ' lr is shown as the count copied so far, so on the last pass it can exceed
                ' totrows.
                label1.Text = "Moving Data to Central Server (Approx. 0-500 records./Min.). Records copied so far .... " & lr.ToString() & " of " & totrows
                label1.Refresh()
                form1.Refresh()
                Application.DoEvents()
            End While
            label1.Text = "STEP 2 of 7 Completed. "
            label1.Refresh()
            form1.Refresh()
            Application.DoEvents()
            form1.Close()
        Catch ex As Exception
            MsgBox("Error in step 2 of 7 " & Strings.Left(ex.Message, 150))
            form1.Close()
        End Try
        ' Also reached after an exception in the try, since the catch only reports it; only the
        ' errormessage path returns early.
        Deleteexisting()
    End Sub
    ''' <summary>
    ''' Step 3 runs deleteexisting and then logincontrolfilltemp as stored procedures over CN4, then
    ''' hands on to scoresfill.
    ''' </summary>
    Sub Deleteexisting()
        Dim form1 As New Form()
        form1.Size = New Size(500, 500)
        form1.Location = New Point(600, 100)
        form1.Name = "Sample2"
        form1.Text = "STEP 3/7 .........Delete existing entries if any."
        form1.StartPosition = FormStartPosition.CenterScreen
        form1.WindowState = FormWindowState.Maximized
        form1.Opacity = 0.5
        form1.ControlBox = False
        Dim label1 As New Label()
        label1.AutoSize = False
        label1.Location = New Point(500, 400)
        label1.Size = New Size(500, 100)
        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim columnStyle As New Font(fontName, fontSize, FontStyle.Bold)
        label1.Font = columnStyle

        Dim btn As New Button()
        btn.Text = "Close"
        AddHandler btn.Click, AddressOf closebtn_Click

        label1.Text = "Initiating STEP 3 of 7"
        form1.Controls.Add(label1)

        form1.Show()
        label1.Refresh()
        form1.Refresh()
        Application.DoEvents()
        Try
            Dim scon As SqlConnection = New SqlConnection(CN4)
            Dim scmd As SqlCommand = New SqlCommand()
            scmd.CommandType = CommandType.StoredProcedure
            scmd.CommandText = "deleteexisting"
            scmd.Connection = scon
            scon.Open()
            ' Errors from deleteexisting are dropped, so logincontrolfilltemp runs whether or not
            ' it succeeded.
            Try
                scmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            scon.Close()
            scmd = New SqlCommand()
            scmd.CommandType = CommandType.StoredProcedure
            scmd.CommandText = "logincontrolfilltemp"
            scmd.Connection = scon
            scon.Open()
            ' CommandTimeout is in seconds, so this call may run for up to 40 minutes, while the
            ' deleteexisting call above kept the default.
            scmd.CommandTimeout = 2400
            scmd.ExecuteNonQuery()
            scon.Close()

            label1.Text = "STEP 3 of 7 Completed. "
            label1.Refresh()
            form1.Refresh()
            Application.DoEvents()
            form1.Close()
        Catch ex As Exception
            MsgBox("Error in step 3 of 7 " & Strings.Left(ex.Message, 150))
            form1.Close()
        End Try
        ' Called even after a caught exception in this step, as with the hand-off in Local2Public.
        scoresfill()
    End Sub
End Class
