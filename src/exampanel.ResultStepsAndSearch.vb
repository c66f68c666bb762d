' Runs steps four to seven of a results-publishing sequence against SQL Server, and lets the user
' check what was published, search an Excel sheet and browse rows rejected by checks. scoresfill,
' offersfill, scholsfill and headfootfill each show a half-transparent maximized progress form,
' run one stored procedure and then call the next. Calling scoresfill therefore runs the whole
' chain, which ends in fstatus. The first three steps rebuild an error table; when it has rows
' they delete the matching regno rows from TestTest and reveal Button5, whose clicks cycle through
' those error tables. Query results are read from the first table of dsMaster (or dsMasterL) right
' after tempsqlP (or tempsqlL) is called.
Imports System.Data.OleDb
Partial Public Class exampanel

    ''' <summary>
    ''' Workbook path that Button3 puts into the OLE DB connection string; InStr treats it as text
    ''' when choosing the provider.
    ''' </summary>
    Private strFilename As Object

    ''' <summary>
    ''' Status line that shows how many rows a search loaded, or that an error table had no rows.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Step 4 of 7: fills scores, rebuilds ErrScores with Scorecheck and removes failing candidates
    ''' from TestTest before handing on to offersfill. The progress form is local to this call and
    ''' is closed on both the success and the error path.
    ''' </summary>
    Sub scoresfill()
        Dim myForm As New Form
        With myForm
            .Size = New System.Drawing.Size(500, 500)
        End With
        myForm.Location = New Point(600, 100)
        myForm.Name = "Sample2"
        myForm.Text = "STEP 4/7......... Publishing Marks."
        ' Maximized wins over Size and Location, so the form fills the screen; the opacity of 0.5
        ' leaves the main window visible underneath.
        myForm.StartPosition = FormStartPosition.CenterScreen
        myForm.WindowState = FormWindowState.Maximized
        myForm.Opacity = 0.5
        ' With no control box the user cannot close the progress form; only this method closes it.
        myForm.ControlBox = False

        Dim message As New Label()
        message.AutoSize = False
        ' The label keeps a fixed 500 by 100 box at (500, 400) inside the maximized form because
        ' AutoSize is off.
        message.Location = New Point(500, 400)
        message.Size = New Drawing.Size(500, 100)
        Dim FontName = "Microsoft Sans Serif"
        Dim fontSize = 10
        Dim messageFont As New Font(FontName,
            fontSize, FontStyle.Bold)

        message.Font = messageFont
        Dim ClBtn As New System.Windows.Forms.Button()
        ClBtn.Text = "Close"
        AddHandler ClBtn.Click, AddressOf closebtn_Click
        message.Text = "Initiating STEP 4 of 7"

        myForm.Controls.Add(message)
        ' The stored procedures below block the UI thread, so the label and form are repainted and
        ' pending messages pumped first; without this the message would not appear until the step
        ' ended.
        myForm.Show()
        message.Refresh()
        myForm.Refresh()
        Application.DoEvents()
        Try
            ' One connection serves both stored procedures: it is opened and closed around each
            ' call, and a closed SqlConnection can be opened again.
            Dim cn As New SqlClient.SqlConnection(CN4)
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "scoresfill"
            cmd.Connection = cn
            cn.Open()
            ' The timeout is in seconds, so 2400 allows the fill up to forty minutes before
            ' SqlClient raises a timeout exception.
            cmd.CommandTimeout = 2400
            cmd.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 4 of 7 Completed"

            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            ' ErrScores is emptied before Scorecheck runs, so the count below reflects only this
            ' run's failures.
            tempsqlP("TRUNCATE TABLE  ErrScores", "E1")

            message.Text = "Verifying STEP 4 of 7"
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            Dim cmd2 As New SqlClient.SqlCommand
            cmd2.CommandType = CommandType.StoredProcedure
            cmd2.CommandText = "Scorecheck"
            cmd2.Connection = cn
            cn.Open()
            cmd2.CommandTimeout = 2400
            cmd2.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 4 of 7 verification Completed. "
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            ' The count lands in the first cell of dsMaster's first table, and a value above zero
            ' means Scorecheck flagged at least one candidate.
            tempsqlP("Select count(*) from ErrScores ", "s1")
            If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then
                ' Every regno listed in ErrScores is removed from TestTest. Button5 is then shown
                ' so the user can browse the rejected rows.
                tempsqlP("DELETE FROM TestTest where regno in (Select regno from ErrScores)", "E2")
                Button5.Visible = True
            End If
            myForm.Close()
        Catch ex As Exception
            ' Only the first 150 characters of the error are shown: a 400-character message is cut
            ' to 150, and a 40-character one is shown whole.
            MsgBox("Error in step 4 of 7 " & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            myForm.Close()
        End Try
        ' The next step is called after the Try block, so it runs whether this step succeeded or
        ' failed.
        offersfill()
    End Sub
    ''' <summary>
    ''' Step 5 of 7: follows the same pattern as scoresfill, with offersfill, ErrOffers and
    ''' Offercheck, then hands on to scholsfill.
    ''' </summary>
    Sub offersfill()
        Dim myForm As New Form
        With myForm
            .Size = New System.Drawing.Size(500, 500)
        End With
        myForm.Location = New Point(600, 100)
        myForm.Name = "Sample2"
        myForm.Text = "STEP 5/7 ......... Publishing Selection Details."
        myForm.StartPosition = FormStartPosition.CenterScreen
        myForm.WindowState = FormWindowState.Maximized
        myForm.Opacity = 0.5
        myForm.ControlBox = False

        Dim message As New Label()
        message.AutoSize = False
        message.Location = New Point(500, 400)
        message.Size = New Drawing.Size(500, 100)
        Dim FontName = "Microsoft Sans Serif"
        Dim fontSize = 10
        Dim messageFont As New Font(FontName,
            fontSize, FontStyle.Bold)

        message.Font = messageFont
        Dim ClBtn As New System.Windows.Forms.Button()
        ClBtn.Text = "Close"
        AddHandler ClBtn.Click, AddressOf closebtn_Click
        message.Text = "Initiating STEP 5 of 7"

        myForm.Controls.Add(message)
        myForm.Show()
        message.Refresh()
        myForm.Refresh()
        Application.DoEvents()
        Try
            Dim cn As New SqlClient.SqlConnection(CN4)
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "offersfill"
            cmd.Connection = cn
            cn.Open()
            cmd.CommandTimeout = 2400
            cmd.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 5 of 7 Completed."

            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            tempsqlP("TRUNCATE TABLE  ErrOffers", "E1")

            message.Text = "Verifying STEP 5 of 7"
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            Dim cmd2 As New SqlClient.SqlCommand
            cmd2.CommandType = CommandType.StoredProcedure
            cmd2.CommandText = "Offercheck"
            cmd2.Connection = cn
            cn.Open()
            ' Offercheck has no CommandTimeout set, so it runs under the SqlCommand default of 30
            ' seconds rather than the 2400 given to the fill.
            cmd2.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 5 of 7 verification Completed."
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()

            tempsqlP("Select count(*) from ErrOffers ", "s1")
            If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then
                ' Candidates flagged in ErrOffers are taken out of TestTest in the same way as in
                ' the scores step.
                tempsqlP("DELETE FROM TestTest where regno in (Select regno from ErrOffers)", "E2")
                Button5.Visible = True
            End If
            myForm.Close()
        Catch ex As Exception
            MsgBox("Error in step 5 of 7 " & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            myForm.Close()
        End Try
        scholsfill()
    End Sub
    ''' <summary>
    ''' Step 6 of 7: follows the same pattern, with scholsfill, ErrSchols and Scholarcheck (also
    ''' under the default timeout), then hands on to headfootfill.
    ''' </summary>
    Sub scholsfill()
        Dim myForm As New Form
        With myForm
            .Size = New System.Drawing.Size(500, 500)
        End With
        myForm.Location = New Point(600, 100)
        myForm.Name = "Sample2"
        myForm.Text = "STEP 6/7 ......... Publishing Scholarships Details."
        myForm.StartPosition = FormStartPosition.CenterScreen
        myForm.WindowState = FormWindowState.Maximized
        myForm.Opacity = 0.5
        myForm.ControlBox = False

        Dim message As New Label()
        message.AutoSize = False
        message.Location = New Point(500, 400)
        message.Size = New Drawing.Size(500, 100)
        Dim FontName = "Microsoft Sans Serif"
        Dim fontSize = 10
        Dim messageFont As New Font(FontName,
            fontSize, FontStyle.Bold)

        message.Font = messageFont
        Dim ClBtn As New System.Windows.Forms.Button()
        ClBtn.Text = "Close"
        AddHandler ClBtn.Click, AddressOf closebtn_Click
        message.Text = "Initating STEP 6 of 7"

        myForm.Controls.Add(message)
        myForm.Show()
        message.Refresh()
        myForm.Refresh()
        Application.DoEvents()
        Try
            Dim cn As New SqlClient.SqlConnection(CN4)
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "scholsfill"
            cmd.Connection = cn
            cn.Open()
            cmd.CommandTimeout = 2400
            cmd.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 6 of 7 Completed. "

            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            tempsqlP("TRUNCATE TABLE  ErrSchols", "E1")

            message.Text = "Verifying STEP 6 of 7"
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            Dim cmd2 As New SqlClient.SqlCommand
            cmd2.CommandType = CommandType.StoredProcedure
            cmd2.CommandText = "Scholarcheck"
            cmd2.Connection = cn
            cn.Open()
            cmd2.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 6 of 7 verification Completed. "
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()
            tempsqlP("Select count(*) from ErrSchols ", "s1")
            If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then
                ' Candidates flagged in ErrSchols are removed from TestTest, and Button5 is
                ' revealed.
                tempsqlP("DELETE FROM TestTest where regno in (Select regno from ErrSchols)", "E2")
                Button5.Visible = True
            End If
            myForm.Close()
        Catch ex As Exception
            MsgBox("Error in step 6 of 7 " & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            myForm.Close()
        End Try
        headfootfill()
    End Sub

    ''' <summary>
    ''' Step 7 of 7: runs headerfooterfill only, with no error table or check afterwards, then calls
    ''' fstatus whether or not the procedure succeeded.
    ''' </summary>
    Sub headfootfill()
        Dim myForm As New Form
        With myForm
            .Size = New System.Drawing.Size(500, 500)
        End With
        myForm.Location = New Point(600, 100)
        myForm.Name = "Sample2"
        myForm.Text = "STEP 7/7: Publishing Personal Remarks"
        myForm.StartPosition = FormStartPosition.CenterScreen
        myForm.WindowState = FormWindowState.Maximized
        myForm.Opacity = 0.5
        myForm.ControlBox = False

        Dim message As New Label()
        message.AutoSize = False
        message.Location = New Point(500, 400)
        message.Size = New Drawing.Size(500, 100)
        Dim FontName = "Microsoft Sans Serif"
        Dim fontSize = 10
        Dim messageFont As New Font(FontName,
            fontSize, FontStyle.Bold)

        message.Font = messageFont
        Dim ClBtn As New System.Windows.Forms.Button()
        ClBtn.Text = "Close"
        AddHandler ClBtn.Click, AddressOf closebtn_Click
        message.Text = "Initiating STEP 7 of 7"

        myForm.Controls.Add(message)
        myForm.Show()
        message.Refresh()
        myForm.Refresh()
        Application.DoEvents()
        Try


            Dim cn As New SqlClient.SqlConnection(CN4)
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "headerfooterfill"
            cmd.Connection = cn
            cn.Open()
            ' This step gets 1200 seconds, half the budget of the earlier fills, before SqlClient
            ' times out.
            cmd.CommandTimeout = 1200
            cmd.ExecuteNonQuery()
            cn.Close()
            message.Text = "STEP 7 of 7 Completed. "
            message.Refresh()
            myForm.Refresh()
            Application.DoEvents()


            myForm.Close()
            ' The cursor is reset only on the success path; after an exception it keeps whatever
            ' was set before the chain began.
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Error in step 7 of 7 " & ex.Message.Substring(0, Math.Min(150, ex.Message.Length)))
            myForm.Close()
        End Try
        fstatus()
    End Sub

    ''' <summary>
    ''' Click handler wired to each step's Close button. It raises ThreadAbortException on whichever
    ''' thread raises the click.
    ''' </summary>
    Private Sub closebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Threading.Thread.CurrentThread.Abort()
    End Sub
    ''' <summary>
    ''' Loads the worksheet named by ctest from the workbook in strFilename into DataGridView1. When
    ''' searchtext holds text, only rows whose listed columns contain that text are kept.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim DS As New DataSet
        Dim xlconn As New OleDbConnection
        Dim DataAdapter As New OleDbDataAdapter
        Dim Builder As New OleDbCommandBuilder
        Dim OLECmd As New OleDbCommand
        Dim ds1 As New DataSet

        ' Files containing ".xlsx", in any case, use the ACE 12.0 provider with IMEX=1, which reads
        ' mixed-type columns as text. Any other name, including ".xls", falls to Jet 4.0 with
        ' HDR=Yes, which takes the first row as column names.
        If InStr(strFilename, ".xlsx", CompareMethod.Text) > 0 Then
            xlconn.ConnectionString = "Provider=Microsoft.ACE.OLEDB." & "12.0;Data Source=" & strFilename & ";Extended Properties=" & """Excel 12.0;IMEX=1"";"
        Else
            xlconn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" &
                                "Data Source=" & strFilename & ";" &
                                "Extended Properties=" & Chr(34) &
                                "Excel 8.0;HDR=Yes" & Chr(34)
        End If

        ' Text that is blank after trimming counts as no search, so the whole sheet is loaded
        ' instead.
        If Trim(searchtext.Text) <> "" Then
            Try
                xlconn.Open()
                ' The sheet name gets a trailing $ as OLE DB expects for Excel worksheets. Rows
                ' are sorted by the header text of the grid's current cell column, so a current
                ' cell must exist; if none does, the exception is caught below.
                OLECmd = New OleDbCommand("SELECT * FROM [" & Trim(ctest.Text) & "$]  WHERE  [regno] like ? or [name] like ? or  [status] like ? or  [regno] like ? or [remark] like ?  or [reattemptrecognised] like ? order by [" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]", xlconn)
                ' Wraps the trimmed text in wildcards: a search of " 12 " becomes %12%, which
                ' matches any value containing 12.
                Dim pattern As String = "%" & Trim(searchtext.Text) & "%"
                ' OLE DB binds ? placeholders by position, not by name, so the same pattern is
                ' added once for each of the six placeholders in the WHERE clause.
                For p As Integer = 1 To 6
                    OLECmd.Parameters.AddWithValue("?", pattern)
                Next

                DataAdapter.SelectCommand = OLECmd
                ds1.Clear()
                ' The rows are filled into a table named s3 so the grid and the count label can
                ' both find them by that name.
                DataAdapter.Fill(ds1, "s3")

                DataGridView1.DataSource = ds1.Tables("s3")
                DataGridView1.Refresh()

                Label3.Text = "Displaying " & ds1.Tables("s3").Rows.Count & " records."
            Catch ex As Exception
                ' Any failure, including a sheet held open by another program, ends the handler
                ' here, and the grid keeps its previous contents.
                MessageBox.Show(" Can not search the value or sheet is opened.")
                xlconn.Close()
                Exit Sub
            End Try
        Else
            Try
                xlconn.Open()
                ' Without search text, every row of the sheet is loaded, into a table named s1.
                OLECmd = New OleDbCommand("SELECT * FROM [" & Trim(ctest.Text) & "$]", xlconn)
                DataAdapter.SelectCommand = OLECmd
                ds1.Clear()
                DataAdapter.Fill(ds1, "s1")
                DataGridView1.DataSource = ds1.Tables("s1")
                DataGridView1.Refresh()
                Label3.Text = "Displaying " & ds1.Tables("s1").Rows.Count & " records."
            Catch ex As Exception
                MessageBox.Show(" Can not open the sheet.")
                xlconn.Close()
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub
    ''' <summary>
    ''' Called at the end of the publishing chain: it replaces whatever the grid was bound to with a
    ''' two-column read-only summary and reports how many rows TestTest now holds.
    ''' </summary>
    Private Sub fstatus()
        DataGridView1.DataSource = Nothing
        ' The DataSource is cleared first, because columns generated by data binding cannot be
        ' removed while the grid is still bound.
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("Column Name1", "Table Name")
        DataGridView1.Columns.Add("Column Name2", "Records for the given TestDate")
        DataGridView1.ReadOnly = True
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Dim FontName = "Microsoft Sans Serif"
        Dim fontSize = 10
        Dim messageFont2 As New Font(FontName,
            fontSize, FontStyle.Bold)

        DataGridView1.Columns(0).DefaultCellStyle.Font = messageFont2
        DataGridView1.Columns(1).DefaultCellStyle.Font = messageFont2
        ' Raising RowCount by one creates row 0 so the cells below can be written. The second
        ' increment leaves an empty row after the total.
        DataGridView1.RowCount = DataGridView1.RowCount + 1
        DataGridView1.Item(0, 0).Value = "Total Candidates uploaded now"
        ' The count covers all of TestTest and is not filtered by test date.
        tempsqlP("Select count(*) from TestTest", "s1")
        DataGridView1.Item(1, 0).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString
        DataGridView1.RowCount = DataGridView1.RowCount + 1
        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Shows row counts for the test date typed in ctest across five tables, one grid row each. If
    ''' the text is not a date, nothing happens.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If IsDate(Trim(ctest.Text)) Then
            DataGridView1.Visible = True
            DataGridView1.DataSource = Nothing
            DataGridView1.Refresh()
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("Column Name1", "Table Name")
            DataGridView1.Columns.Add("Column Name2", "Records for the given TestDate")
            DataGridView1.ReadOnly = True
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Dim FontName = "Microsoft Sans Serif"
            Dim fontSize = 10
            Dim messageFont2 As New Font(FontName,
                fontSize, FontStyle.Bold)

            DataGridView1.Columns(0).DefaultCellStyle.Font = messageFont2
            DataGridView1.Columns(1).DefaultCellStyle.Font = messageFont2
            DataGridView1.RowCount = DataGridView1.RowCount + 1
            DataGridView1.Item(0, 0).Value = "Total Candidates"
            ' The date is rewritten as year-month-day with dashes before it is placed in the
            ' query. The same conversion is repeated for each table.
            tempsqlP("Select count(*) from TestTest where Testdate='" & Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd") & "'", "s1")
            DataGridView1.Item(1, 0).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString
            DataGridView1.RowCount = DataGridView1.RowCount + 1

            DataGridView1.Item(0, 1).Value = "Headers and Footers"
            tempsqlP("Select count(*) from testheadersandfooters where Testdate='" & Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd") & "'", "s1")
            DataGridView1.Item(1, 1).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString
            DataGridView1.RowCount = DataGridView1.RowCount + 1

            DataGridView1.Item(0, 2).Value = "Scores"
            tempsqlP("Select count(*) from testscores where Testdate='" & Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd") & "'", "s1")
            DataGridView1.Item(1, 2).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString
            DataGridView1.RowCount = DataGridView1.RowCount + 1

            DataGridView1.Item(0, 3).Value = "Programs Offered"
            ' The selection and scholarship tables filter on AdmTestDate, while the other three
            ' use Testdate.
            tempsqlP("Select count(*) from testselections1 where AdmTestDate='" & Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd") & "'", "s1")
            DataGridView1.Item(1, 3).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString
            DataGridView1.RowCount = DataGridView1.RowCount + 1

            DataGridView1.Item(0, 4).Value = "Scholarships Offered"
            tempsqlP("Select count(*) from testscholarships1 where AdmTestdate='" & Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd") & "'", "s1")
            ' No extra row is added after the last count, so the grid ends with exactly five
            ' filled rows.
            DataGridView1.Item(1, 4).Value = dsMaster.Tables(0).Rows(0).Item(0).ToString

            DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each click shows one error table, then relabels the button so the next click shows the next
    ''' table. The order is Data, Scores, Offers, Schols, then back to Data. A label matching no
    ''' case does nothing.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DataGridView1.Visible = True
        Select Case Button5.Text
            Case "Check Invalid Data"
                ' Columns are cleared before binding, so a table with a different shape does not
                ' inherit the columns of the previous view.
                DataGridView1.Columns.Clear()
                ' ErrInvalid goes through tempsqlL and dsMasterL, unlike the other three error
                ' tables, which use tempsqlP and dsMaster.
                tempsqlL("Select count(*) from ErrInvalid ", "s1")
                If dsMasterL.Tables(0).Rows(0).Item(0) > 0 Then
                    tempsqlL("Select * from ErrInvalid ", "s1")
                    DataGridView1.DataSource = dsMasterL.Tables(0)
                    DataGridView1.Refresh()
                Else
                    Label3.Text = "No Invalid Data found."
                End If
                Button5.Text = "Check Invalid Scores"

            Case "Check Invalid Scores"
                DataGridView1.Columns.Clear()

                tempsqlP("Select count(*) from ErrScores ", "s1")
                If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then

                    tempsqlP("Select * from ErrScores ", "s1")
                    DataGridView1.DataSource = dsMaster.Tables(0)
                    DataGridView1.Refresh()
                Else
                    Label3.Text = "No Invalid Scores found."
                End If
                Button5.Text = "Check Invalid Offers"

            Case "Check Invalid Offers"
                DataGridView1.Columns.Clear()
                tempsqlP("Select count(*) from ErrOffers ", "s1")
                If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then
                    tempsqlP("Select * from ErrOffers ", "s1")
                    DataGridView1.DataSource = dsMaster.Tables(0)
                    DataGridView1.Refresh()
                Else
                    Label3.Text = "No Invalid Offers found."
                End If
                Button5.Text = "Check Invalid Schols"

            Case "Check Invalid Schols"
                DataGridView1.Columns.Clear()
                tempsqlP("Select count(*) from ErrSchols ", "s1")
                If dsMaster.Tables(0).Rows(0).Item(0) > 0 Then
                    tempsqlP("Select * from ErrSchols ", "s1")
                    DataGridView1.DataSource = dsMaster.Tables(0)
                    DataGridView1.Refresh()
                Else
                    Label3.Text = "No Invalid Schols found."
                End If
                ' After the scholarship view the cycle returns to its first label, so the next
                ' click starts again with ErrInvalid.
                Button5.Text = "Check Invalid Data"

        End Select
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A test date that is empty or not a date is rejected here, checked with IsDate as Button2
    ''' does, so publishing never starts on text it cannot read.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Not IsDate(Trim(ctest.Text)) Then
            MsgBox("Please select the Test Date to publish.")
            Exit Sub
        End If
        ' publish runs only after the date check above has passed.
        publish()
    End Sub

End Class
