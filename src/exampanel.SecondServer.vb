' Imports an Excel sheet into the local staging table TestTest64, runs the Invalidcheck64
' procedure and deletes the rows listed in ErrInvalid, then copies rows from the view TestTest64v
' to the remote testtest table in RANK windows of 100. It finishes by running testresultnewupt for
' the date in ctest.Text. Excel2Local64 calls Local2sovereign only when import and verification
' end normally. Both methods share the errormessage field, which is cleared before a step and
' checked after it, and read query results from dsMasterL. GlobalCls holds the connection strings
' and a helper that fills a DataTable from a stored procedure.
Imports System.Data.SqlClient
Partial Public Class exampanel

    ''' <summary>
    ''' Everything runs on the UI thread, so each status change is followed by Refresh and DoEvents;
    ''' otherwise the half-transparent, maximized form would not repaint until the blocking SQL
    ''' calls return.
    ''' </summary>
    Public Sub Excel2Local64()
        Dim progressForm As New System.Windows.Forms.Form
        With progressForm
            .Size = New System.Drawing.Size(500, 500)
            .Location = New Point(600, 100)
            .Name = "Sample2"
            .Text = "Moving Data to Local"
            .StartPosition = FormStartPosition.CenterScreen
            .WindowState = FormWindowState.Maximized
            .Opacity = 0.5
            .ControlBox = False
        End With
        Dim message As New Label
        message.AutoSize = False
        message.Location = New Point(500, 400)
        message.Size = New System.Drawing.Size(500, 100)

        Dim MyLabelFont As String = "Microsoft Sans Serif"
        Dim MyLabelSize As Integer = 10

        Dim MyFont As New System.Drawing.Font(MyLabelFont, MyLabelSize, FontStyle.Bold)
        message.Font = MyFont
        Dim btnClose As New Button
        btnClose.Text = "Close"
        AddHandler btnClose.Click, AddressOf closebtn_Click
        message.Text = "Moving Excel Data to solrenor_azure"
        progressForm.Controls.Add(message)
        progressForm.Show()
        message.Refresh()
        progressForm.Refresh()
        System.Windows.Forms.Application.DoEvents()
        Try
            ' The staging table is emptied first, so each run replaces the earlier import instead
            ' of adding to it.
            tempsqlL("TRUNCATE TABLE TestTest64", "tr1")
            ' A file name containing ".xlsx" in any letter case uses the 12.0 Xml provider, and
            ' any other name uses the Excel 8.0 provider. Single quotes in the path are doubled so
            ' the path stays inside the T-SQL literal, for example O'Neil.xls becomes O''Neil.xls.
            ' Only Sheet1$ is read, and SELECT * needs its columns in the table's order.
            errormessage = "" : If InStr(strFilename, ".xlsx", CompareMethod.Text) > 0 Then tempsqlL("INSERT INTO TestTest64 select *  FROM OpenDataSource( 'Microsoft.ACE.OLEDB.12.0', 'Data Source=" & Replace(strFilename, "'", "''") & ";User ID=Admin;Password=;Extended properties=Excel 12.0 Xml')...Sheet1$", "sh1") Else tempsqlL("INSERT INTO [TestTest64] SELECT * FROM OpenDataSource( 'Microsoft.Jet.OLEDB.4.0', 'Data Source=" & Replace(strFilename, "'", "''") & ";User ID=Admin;Password=;Extended properties=Excel 8.0')...Sheet1$", "sh1")
            ' errormessage is cleared just before the import, so a non-empty value here ends the
            ' run before verification and upload.
            If errormessage <> "" Then MsgBox("Terminating the Process due to " & errormessage) : errormessage = "" : progressForm.Close() : Exit Sub
            message.Text = "Excel Data is moved to Local"
            message.Refresh()
            progressForm.Refresh()
            System.Windows.Forms.Application.DoEvents()
            progressForm.Close()

            ' ErrInvalid is cleared so that the count below reflects only this run's verification.
            tempsqlL("TRUNCATE TABLE  ErrInvalid", "E1")
            message.Text = "Verifying Data ...."
            message.Refresh()
            progressForm.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Invalidcheck64 runs on its own CN3 connection; ErrInvalid is counted only after it
            ' has finished.
            Dim ccon3 As New SqlConnection(CN3)
            Dim ccmd3 As New SqlCommand
            ccmd3.CommandType = CommandType.StoredProcedure
            ccmd3.CommandText = "Invalidcheck64"
            ccmd3.Connection = ccon3
            ccon3.Open()
            ccmd3.ExecuteNonQuery()
            ccon3.Close()
            message.Text = "verification Completed. "
            message.Refresh()
            progressForm.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' When the count in the first table of dsMasterL is above zero, every staged row whose
            ' regno appears in ErrInvalid is deleted before the upload, and Button5 is shown.
            tempsqlL("Select count(*) from ErrInvalid ", "s1")
            If dsMasterL.Tables(0).Rows(0).Item(0) > 0 Then tempsqlL("DELETE FROM TestTest64 where regno in (Select regno from ErrInvalid)", "E2") : Button5.Visible = True
            progressForm.Close()
        Catch ex As Exception
            ' Math.Min keeps Substring within range, so a message shorter than 150 characters is
            ' shown whole.
            MsgBox("Error in Moving Excel Data to Local " & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            progressForm.Close()
            Exit Sub
        End Try

        ' This runs only after the Try block finished. The early Exit Sub on errormessage and an
        ' exception caught above both skip the upload.
        Local2sovereign()

    End Sub

    Public Sub Local2sovereign()
        Dim progressForm As New System.Windows.Forms.Form
        With progressForm
            .Size = New System.Drawing.Size(500, 500)
            .Location = New Point(600, 100)
            .Name = "Sample2"
            .Text = "Moving Data to solrenor_azure "
            .StartPosition = FormStartPosition.CenterScreen
            .WindowState = FormWindowState.Maximized
            .Opacity = 0.5
            .ControlBox = False
        End With
        Dim message As New Label
        message.AutoSize = False
        message.Location = New Point(10, 400)
        message.Size = New System.Drawing.Size(500, 600)

        Dim MyLabelFont As String = "Microsoft Sans Serif"
        Dim MyLabelSize As Integer = 10

        Dim MyFont As New System.Drawing.Font(MyLabelFont, MyLabelSize, FontStyle.Bold)
        message.Font = MyFont
        Dim btnClose As New Button
        btnClose.Text = "Close"
        AddHandler btnClose.Click, AddressOf closebtn_Click
        message.Text = "Initiating data move to solrenor_azure"
        progressForm.Controls.Add(message)
        progressForm.Show()
        message.Refresh()
        progressForm.Refresh()
        System.Windows.Forms.Application.DoEvents()
        Try

            ' The target table is emptied through tempsql164 before copying, so a rerun does not
            ' duplicate rows already sent.
            tempsql164("TRUNCATE TABLE [testtest]", "E1")
            tempsqlL("Select count(*) from testtest64v", "t1")

            ' rec1 and rec2 bound a half-open window of RANK values, greater than rec1 and up to
            ' rec2, and reccount1 is the view's row count read from table "t1".
            Dim rec1 = 0, rec2 = 100, reccount1 = dsMasterL.Tables("t1").Rows(0).Item(0), fields
            fields = "regno,Name,subjects,outof,scores,status,scorecardheader,scorecardfooter,progoffheader,progofffooter,programsoffered,programfooter,waiverheads,centresoffered,validtillA,centresA1,waiversA1,centresA2,waiversA2,centresA3,waiversA3,validtillB,centresB1,waiversB1,centresB2,waiversB2,centresB3,waiversB3,validtillC,centresC1,waiversC1,centresC2,waiversC2,centresC3,waiversC3,hostelwaiver,cash,remark,reportfooter,joined,fremark,fcat,sp,reattempt,testdate"

            ' The loop continues while rec1 is at most the count plus 100. With 250 rows, it
            ' copies the windows 0–100, 100–200, 200–300 and 300–400 and stops when rec1 reaches
            ' 400.
            Do While rec1 <= reccount1 + 100
                ' errormessage is cleared for each batch, so a failure stops the loop and leaves
                ' only the earlier batches in the remote table.
                errormessage = ""

                tempsqlL("INSERT INTO [solrenor165.database.example].[solrenor_azure].[dbo].[testtest] SELECT " & fields & " FROM [TestTest64v] WHERE RANK>" & rec1 & " AND RANK<=" & rec2, "xx")

                If errormessage <> "" Then MsgBox("Terminating the Process due to " & errormessage) : errormessage = "" : progressForm.Close() : Exit Sub

                rec1 = rec2
                rec2 = rec2 + 100
                ' The shown total follows rec1, so it can pass the row count on the last window,
                ' for example "300 of 250".
                message.Text = "Moving Data to Central Server (Approx. 0-500 records./Min.). Records copied so far .... " & rec1.ToString & " of " & reccount1
                message.Refresh()
                progressForm.Refresh()
                System.Windows.Forms.Application.DoEvents()
            Loop

            message.Text = "Completed moving data to solrenor_azure "
            message.Refresh()
            progressForm.Refresh()
            System.Windows.Forms.Application.DoEvents()
            progressForm.Close()

            ' After the copy, testresultnewupt runs on the CN5 connection with @testdate passed as
            ' yyyy-MM-dd text rather than as a date type.
            Dim pcon115 As New SqlConnection(CN5)
            Dim pcmd115 As New SqlCommand
            pcmd115.CommandType = CommandType.StoredProcedure
            pcmd115.CommandText = "testresultnewupt"
            pcmd115.Connection = pcon115

            Dim ppartest = New SqlParameter("@testdate", SqlDbType.VarChar)
            pcmd115.Parameters.Clear()
            pcmd115.Parameters.Add(ppartest)
            ' Convert.ToDateTime parses ctest.Text with the current culture. Button8 starts the
            ' upload only on text IsDate reads, so this parse cannot fail after the copy.
            ppartest.Value = Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd")

            pcon115.Open()
            pcmd115.ExecuteNonQuery()
            pcon115.Close()

            MsgBox("Completed Moving the Data to solrenor_azure.")
            ' The cursor is reset only on success; the Catch path shows the error and closes the
            ' form.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Error in moving data to solrenor_azure" & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            progressForm.Close()
        End Try
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class

Module GlobalCls
    ''' <summary>
    ''' The settings values are read once when the module is first used. Because the fields are
    ''' declared without a type, they are held as Object; ProcedureTable uses ConStr.
    ''' </summary>
    Public ConStr = My.Settings.solrenor_azure, ConStr166 = My.Settings.master

    Public ccmd As New SqlCommand
    Public ssqlCon As New SqlConnection
    Public dda As New SqlDataAdapter

    ''' <summary>
    ''' A failure is shown to the user, and the empty or partly filled table is returned. Each call
    ''' also replaces the shared module-level command, connection and adapter.
    ''' </summary>
    Public Function ProcedureTable(ByVal ProcName) As DataTable

        Dim dt As New DataTable
        ' A new connection and command are built on every call, so earlier callers' shared objects
        ' are replaced instead of reused.
        ssqlCon = New SqlConnection(ConStr)
        ccmd = New SqlCommand(ProcName, ssqlCon)
        ccmd.CommandType = CommandType.StoredProcedure
        Try
            ssqlCon.Open()

            ' The connection is opened explicitly, so Fill leaves it open, and the Finally block
            ' has to close it.
            dda = New SqlDataAdapter(ccmd)
            dda.Fill(dt)

        Catch ex As Exception
            MsgBox("Error in " & ProcName & " " & Strings.Left(ex.Message, 150))
        Finally
            ' Finally runs after both success and failure, so the connection, command and adapter
            ' are released whether Fill succeeded or not.
            ssqlCon.Close()
            ssqlCon.Dispose()
            ccmd.Dispose()
            dda.Dispose()

        End Try

        Return dt

    End Function
End Module
