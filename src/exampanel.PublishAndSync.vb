' Publishes a test's results and then notifies students, using the date typed in ctest throughout.
' publish runs logincontrolfill; only if it succeeds does mailcomposer run, and only if that
' succeeds does smscomposer run. Each step builds its own maximized, half-transparent status form
' and repaints it by hand with Refresh and DoEvents, because all database work runs on the UI
' thread. Any exception in a step shows a message, closes that step's form and ends the chain
' there. Button8 checks an Excel sheet's column layout before calling Excel2Local64, and Button7
' runs the synclocaltables procedure on CN3.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data

Partial Public Class exampanel

    ''' <summary>
    ''' Read from settings once, when the panel instance is created, and passed unchanged to
    ''' encclass.Encrypt for every student in mailcomposer. Field declarations get no local type
    ''' inference, so these are Object-typed.
    ''' </summary>
    Dim passPhrase = My.Settings.ResultPassPhrase, saltValue = My.Settings.ResultSaltValue, hashAlgorithm = My.Settings.ResultHashAlgorithm, passwordIterations = My.Settings.ResultPasswordIterations, initVector = My.Settings.ResultInitVector, keySize = My.Settings.ResultKeySize

    ''' <summary>
    ''' First step of the chain: fills the login-control data for the test date through a stored
    ''' procedure, then hands off to mailcomposer.
    ''' </summary>
    Private Sub publish()
        Dim lblinfo1() As Label
        ' The form is shown modeless, so Show returns at once and the code below keeps running
        ' while it is visible.
        Dim frm As New Form
        Dim closebtn As Button
        frm.Size = New System.Drawing.Size(500, 500)
        frm.Location = New Point(600, 100)
        frm.Name = "Sample2"
        frm.Text = "Publishing Result"
        frm.StartPosition = FormStartPosition.CenterScreen
        ' Maximized overrides the size and location set above, and with ControlBox off the form
        ' can only be closed by this code.
        frm.WindowState = FormWindowState.Maximized
        frm.Opacity = 0.5
        frm.ControlBox = False
        ' Five label slots are allocated, but only index 0 is created and used.
        ReDim lblinfo1(4)
        ' label info
        lblinfo1(0) = New Label()
        lblinfo1(0).AutoSize = False

        lblinfo1(0).Location = New Point(500, 400)
        lblinfo1(0).Size = New Size(500, 100)

        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim fnt As New System.Drawing.Font(fontName, fontSize, FontStyle.Bold)

        lblinfo1(0).Font = fnt
        closebtn = New Button()
        closebtn.Text = "Close"
        AddHandler closebtn.Click, AddressOf closebtn_Click

        lblinfo1(0).Text = "Publishing Result"

        frm.Controls.Add(lblinfo1(0))
        ' Show, Refresh and DoEvents paint the label before the blocking call below; nothing else
        ' pumps messages while the procedure runs.
        frm.Show()
        lblinfo1(0).Refresh()
        frm.Refresh()
        Application.DoEvents()
        Dim connect As New SqlClient.SqlConnection(CN4)
        Dim command As New SqlClient.SqlCommand
        command.CommandType = CommandType.StoredProcedure
        command.CommandText = "logincontrolfill"
        Dim p4 As New SqlClient.SqlParameter("@testdate", SqlDbType.VarChar)
        command.Parameters.Add(p4)
        ' Text that parses as a date becomes a dash-separated four-digit year, two-digit month and
        ' two-digit day. This sits outside the Try, so unparseable text raises from publish itself
        ' instead of reaching the error message below.
        p4.Value = Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd")

        Try
            command.Connection = connect
            connect.Open()
            ' 2400 seconds gives the procedure up to 40 minutes; the timeout only has to be set
            ' before ExecuteNonQuery.
            command.CommandTimeout = 2400
            command.ExecuteNonQuery()
            connect.Close()

            lblinfo1(0).Text = "Published the Result"
            lblinfo1(0).Refresh()
            frm.Refresh()
            Application.DoEvents()
            frm.Close()
        Catch ex As Exception
            MsgBox("Error in Publishing" & Strings.Left(ex.Message, 150))
            frm.Close()
            Exit Sub
        End Try

        ' Reached only when logincontrolfill completed without an exception.
        mailcomposer()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Second step: selects the active registration numbers for the test date whose mailsenton is
    ''' still null, queues one notice mail, then calls sendmailsfill once per student with the
    ''' number and its encrypted form, showing progress as it goes.
    ''' </summary>
    Private Sub mailcomposer()
        Dim lblinfo1() As Label
        Dim frm As New Form
        Dim closebtn As Button
        frm.Size = New System.Drawing.Size(500, 500)
        frm.Location = New Point(600, 100)
        frm.Name = "Sample2"
        frm.Text = "Sending Mails to the Students"
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.WindowState = FormWindowState.Maximized
        frm.Opacity = 0.5
        frm.ControlBox = False
        ReDim lblinfo1(4)
        ' label info
        lblinfo1(0) = New Label()
        lblinfo1(0).AutoSize = False

        lblinfo1(0).Location = New Point(500, 400)
        lblinfo1(0).Size = New Size(500, 100)

        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim fnt As New System.Drawing.Font(fontName, fontSize, FontStyle.Bold)

        lblinfo1(0).Font = fnt
        closebtn = New Button()
        closebtn.Text = "Close"
        AddHandler closebtn.Click, AddressOf closebtn_Click

        lblinfo1(0).Text = "Sending Mails to the Students"

        frm.Controls.Add(lblinfo1(0))
        frm.Show()
        lblinfo1(0).Refresh()
        frm.Refresh()
        Application.DoEvents()
        Dim connection As OleDbConnection
        Dim dataadp As OleDbDataAdapter
        Dim dbcommand As OleDbCommandBuilder
        Dim ds1 As DataSet
        Dim Path As String
        Dim mailsend, tdate
        Dim j
        Dim p1
        Try
            ' Unlike publish, this conversion is inside the Try, so a bad date ends up in the
            ' "Error in Sending Mail" message.
            tdate = Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd")
            mailsend = ""
            ' The SQLOLEDB provider is prefixed to the stored connection settings. The adapter
            ' below is given this string, so it manages its own connection rather than using the
            ' connection object.
            Path = "Provider=SQLOLEDB;" & My.Settings.solrenor_azure
            connection = New OleDbConnection(Path)
            ds1 = New DataSet
            ' OLE DB binds the ? placeholder by position; the name given to the parameter on the
            ' next line plays no part in matching.
            dataadp = New OleDbDataAdapter("Select regno from testresultlogincontrol where testdate=? and  mailsenton is null and active=1 ", Path)
            dataadp.SelectCommand.Parameters.AddWithValue("@testdate", tdate)
            dbcommand = New OleDbCommandBuilder(dataadp)
            ds1.Clear()
            ds1.Reset()
            ' Fill opens and closes its own connection and puts the result in table "XP", which
            ' the loop below reads by index.
            dataadp.Fill(ds1, "XP")
            ' With no matching rows, no notice is queued and no student is processed, but the
            ' method still reports "Mails sent" and goes on to smscomposer.
            If ds1.Tables("XP").Rows.Count > 0 Then
                ' One notice row is inserted before the loop, however many students there are. The
                ' date is concatenated into the SQL text, not passed as a parameter.
                tempsql("INSERT INTO [sendmails](mailid, msgtype, mailmsg, sourcedate, subject) values('" & "admin@institute.example" & "','" & "TestResult" & "','" & "Test Result for " & tdate & " is published" & "',getdate(),'" & "Test Result Published" & "')", "e1")
                For j = 0 To ds1.Tables("XP").Rows.Count - 1
                    ' The first column (regno) is encrypted with the panel's settings fields,
                    ' trimmed, and later sent as @y next to the plain number in @regno.
                    mailsend = Trim(encclass.Encrypt(ds1.Tables("XP").Rows(j)(0), passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
                    ' A new connection and command are made for every student, and each is opened
                    ' and closed within the same iteration.
                    Dim sqlconnection2 As New SqlClient.SqlConnection(ERPHOME.CN2)
                    Dim sqlcommand2 As New SqlClient.SqlCommand

                    sqlcommand2.CommandType = CommandType.StoredProcedure
                    sqlcommand2.CommandText = "sendmailsfill"
                    p1 = New SqlClient.SqlParameter("@regno", SqlDbType.VarChar)
                    Dim p2 As New SqlClient.SqlParameter("@y", SqlDbType.VarChar)
                    Dim p3 As New SqlClient.SqlParameter("@testdate", SqlDbType.VarChar)
                    sqlcommand2.Connection = sqlconnection2
                    sqlcommand2.Parameters.Clear()
                    sqlcommand2.Parameters.Add(p1)
                    p1.Value = ds1.Tables("XP").Rows(j)(0)
                    sqlcommand2.Parameters.Add(p2)
                    p2.Value = mailsend

                    sqlcommand2.Parameters.Add(p3)
                    p3.Value = tdate

                    sqlconnection2.Open()

                    sqlcommand2.ExecuteNonQuery()
                    sqlconnection2.Close()

                    ' j is zero-based, so with 3 students the label reads "0 of 3", "1 of 3", then
                    ' "2 of 3" before the final "Mails sent".
                    lblinfo1(0).Text = j.ToString & " of " & ds1.Tables("XP").Rows.Count.ToString & " Mails sent"
                    lblinfo1(0).Refresh()
                    frm.Refresh()
                    Application.DoEvents()
                Next
            End If
            lblinfo1(0).Text = "Mails sent"
            lblinfo1(0).Refresh()
            frm.Refresh()
            Application.DoEvents()
            ' Puts the panel's cursor back to the default once all mails are queued.
            Me.Cursor = Cursors.Default

            frm.Close()
        Catch ex As Exception
            ' An error in any iteration stops the loop. Calls already made for earlier students
            ' are not undone here, and smscomposer is skipped.
            MsgBox("Error in Sending Mail" & Strings.Left(ex.Message, 150))
            frm.Close()
            Exit Sub

        End Try

        ' Runs only when the whole mail step finished without an exception.
        smscomposer()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Last step: uses the same student selection as mailcomposer, queues one notice SMS, then for
    ''' each student calls sendsmsfill on CN2 and logincontrolupdt on CN4, with progress shown.
    ''' </summary>
    Private Sub smscomposer()
        Dim lblinfo1() As Label
        Dim frm As New Form
        Dim closebtn As Button
        frm.Size = New System.Drawing.Size(500, 500)
        frm.Location = New Point(600, 100)
        frm.Name = "Sample2"
        frm.Text = "Sending SMS to the Students"
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.WindowState = FormWindowState.Maximized
        frm.Opacity = 0.5
        frm.ControlBox = False
        ReDim lblinfo1(4)
        ' label info
        lblinfo1(0) = New Label()
        lblinfo1(0).AutoSize = False

        lblinfo1(0).Location = New Point(500, 400)
        lblinfo1(0).Size = New Size(500, 100)

        Dim fontName As String = "Microsoft Sans Serif"
        Dim fontSize As Integer = 10

        Dim fnt As New System.Drawing.Font(fontName, fontSize, FontStyle.Bold)

        lblinfo1(0).Font = fnt
        closebtn = New Button()
        closebtn.Text = "Close"
        AddHandler closebtn.Click, AddressOf closebtn_Click

        lblinfo1(0).Text = "Sending SMS to the Students"
        frm.Controls.Add(lblinfo1(0))
        frm.Show()
        lblinfo1(0).Refresh()
        frm.Refresh()
        Application.DoEvents()
        Dim connection As OleDbConnection
        Dim dataadp As OleDbDataAdapter
        Dim dbcommand As OleDbCommandBuilder
        Dim ds1 As DataSet
        Dim Path As String
        Dim tdate
        Dim j
        Try
            ' The same yyyy-MM-dd text feeds the query, the notice and every per-student call.
            tdate = Convert.ToDateTime(Trim(ctest.Text)).ToString("yyyy-MM-dd")
            Path = "Provider=SQLOLEDB;" & My.Settings.solrenor_azure
            connection = New OleDbConnection(Path)
            ds1 = New DataSet
            ' Same filter as mailcomposer: active rows for the date with mailsenton still null.
            dataadp = New OleDbDataAdapter("Select regno from testresultlogincontrol where testdate=? and  mailsenton is null and active=1 ", Path)
            dataadp.SelectCommand.Parameters.AddWithValue("@testdate", tdate)
            dbcommand = New OleDbCommandBuilder(dataadp)
            ds1.Clear()
            ds1.Reset()
            dataadp.Fill(ds1, "XP")
            If ds1.Tables("XP").Rows.Count > 0 Then
                ' A single notice SMS row with a fixed mobile number is inserted before the loop.
                ' The date is appended directly after "TestDate" in the message text.
                tempsql("INSERT INTO [sendsms](mobileno,msgtype,smsmsg,sourcedate) values('" & "9000000000" & "','" & "TRAM" & "','" & "Sam Test result is declared for the TestDate" & tdate & ".',getdate())", "e1")
                For j = 0 To ds1.Tables("XP").Rows.Count - 1
                    ' For each student, sendsmsfill runs before logincontrolupdt. If the update
                    ' fails, that student's SMS call has already run, and the loop stops.
                    Dim sqlconnection1 As New SqlClient.SqlConnection(ERPHOME.CN2)
                    Dim sqlcommand1 As New SqlClient.SqlCommand
                    Dim p1
                    Dim p7 As SqlClient.SqlParameter
                    sqlcommand1.CommandType = CommandType.StoredProcedure
                    sqlcommand1.CommandText = "sendsmsfill"
                    p1 = New SqlClient.SqlParameter("@regno", SqlDbType.VarChar)
                    p7 = New SqlClient.SqlParameter("@testdate", SqlDbType.VarChar)
                    sqlcommand1.Connection = sqlconnection1
                    sqlcommand1.Parameters.Clear()
                    sqlcommand1.Parameters.Add(p1)
                    p1.Value = ds1.Tables("XP").Rows(j)(0)
                    sqlcommand1.Parameters.Add(p7)
                    p7.Value = tdate

                    sqlconnection1.Open()
                    sqlcommand1.ExecuteNonQuery()
                    sqlconnection1.Close()
                    ' A separate connection on CN4 runs the login-control update with only the
                    ' registration number.
                    Dim connect2 As New SqlClient.SqlConnection(CN4)
                    Dim command2 As New SqlClient.SqlCommand
                    Dim p11
                    command2.CommandType = CommandType.StoredProcedure
                    command2.CommandText = "logincontrolupdt"
                    p11 = New SqlClient.SqlParameter("@regno", SqlDbType.VarChar)
                    command2.Connection = connect2
                    command2.Parameters.Clear()
                    command2.Parameters.Add(p11)
                    p11.Value = ds1.Tables("XP").Rows(j)(0)

                    connect2.Open()
                    command2.ExecuteNonQuery()
                    connect2.Close()
                    ' Zero-based like the mail counter, so the last student shows as count minus
                    ' one "of" the total.
                    lblinfo1(0).Text = j.ToString & " of " & ds1.Tables("XP").Rows.Count.ToString & " SMS sent"
                    lblinfo1(0).Refresh()
                    frm.Refresh()
                    Application.DoEvents()
                Next
            End If
            lblinfo1(0).Text = "SMS sent"
            lblinfo1(0).Refresh()
            frm.Refresh()
            Application.DoEvents()
            ' The chain ends here; nothing further is called after the SMS step.
            frm.Close()
        Catch ex As Exception
            MsgBox("Error in Sending SMS" & Strings.Left(ex.Message, 150))
            frm.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the synclocaltables procedure on CN3 with a 40-minute timeout. Errors are reported with
    ''' their first 150 characters.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim connect2 As New SqlClient.SqlConnection(CN3)
        Dim command2 As New SqlClient.SqlCommand
        command2.CommandType = CommandType.StoredProcedure
        command2.CommandText = "synclocaltables"
        command2.Connection = connect2
        Try
            connect2.Open()
            command2.CommandTimeout = 2400
            command2.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error in Syncing Local Tables" & Strings.Left(ex.Message, 150))
        End Try
        ' Close sits outside the Try, so it also runs after a failed Open or Execute; closing an
        ' unopened SqlConnection does nothing.
        connect2.Close()
    End Sub

    Private Sub exampanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Painting of the panel background is handed to ERPHOME.formback with the "ControlPanel"
        ' key.
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub

    ''' <summary>
    ''' Checks that a chosen Excel file's Sheet1 has exactly the expected 45 column headers in
    ''' order. On a mismatch it lists the differences in DataGridView1; on success it reads all
    ''' rows, sets totrows and calls Excel2Local64.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' A test date is required before a file can be chosen, even though the date is not used
        ' further in this method.
        If Not IsDate(Trim(ctest.Text)) Then
            MsgBox("Please select the Test Date to publish.")
            Exit Sub
        End If
        Dim ds1 As New DataSet
        Dim xlconn As New OleDbConnection
        Dim dataadp As New OleDbDataAdapter
        Dim dbcommand As New OleDbCommandBuilder
        Dim cmd As New OleDbCommand
        Dim ds As New DataSet
        Dim i As Object
        i = 0

        If Trim(ctest.Text) <> "" Then
            Dim OFD As New OpenFileDialog
            With OFD
                .InitialDirectory = "C:\" 'Setting Initial Directory
                .DefaultExt = "*.xls"

                If .ShowDialog = Windows.Forms.DialogResult.OK Then 'Setting File Location to Variable
                    ' The chosen path is kept in strFilename, which the provider choice and the
                    ' later extension check read. With no filter set, any file can be picked.
                    strFilename = .FileName
                Else
                    Exit Sub
                End If

            End With

            ' The provider is chosen by whether ".xlsx", in any case, appears anywhere in the path.
            ' Every other file is opened with Jet as Excel 8.0.
            If InStr(strFilename, ".xlsx", CompareMethod.Text) > 0 Then
                ' HDR=YES makes the sheet's first row supply the column names, and those are what
                ' the layout check compares.
                xlconn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFilename & ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
            Else
                xlconn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilename & ";Extended Properties=""Excel 8.0;HDR=Yes"""
            End If


            Try
                xlconn.Open()

                ' One row is enough to get the column names. Failing to open the file or finding
                ' no Sheet1 lands in the Catch with a single combined message.
                cmd = New OleDbCommand("Select top 1  * from [Sheet1$]", xlconn)
                dataadp.SelectCommand = cmd
                ds1.Clear()
                dataadp.Fill(ds1, "s1")
            Catch ex As Exception
                MessageBox.Show(" Sheet Name should be Sheet1 or Excel file is opened.")
                xlconn.Close()
                Exit Sub
            End Try
            lblstatus.Text = "Checking Column Names........"
            Application.DoEvents()

            Dim StudentArr() As Object

            ' Column i of the sheet must equal entry i here, ignoring case; the order matters, not
            ' just which names are present.
            StudentArr = New Object() {"regno", _
                                   "name", _
                                   "subjects", _
                                   "outof", _
                                   "scores", _
                                    "status", _
                                    "Scorecardheader", _
                                     "ScoreCardFooter", _
                                     "progoffheader", _
                                    "progofffooter", _
                                    "programsoffered", _
                                    "ProgramFooter", _
                                    "waiverheads", _
                                    "Centresoffered", _
                                    "validtillA", _
                                    "centresA1", _
                                    "waiversA1", _
                                    "centresA2", _
                                    "waiversA2", _
                                    "centresA3", _
                                    "waiversA3", _
                                    "validtillB", _
                                    "centresB1", _
                                    "waiversB1", _
                                    "centresB2", _
                                    "waiversB2", _
                                    "centresB3", _
                                    "waiversB3", _
                                    "validtillC", _
                                    "centresC1", _
                                    "waiversC1", _
                                    "centresC2", _
                                    "waiversC2", _
                                    "centresC3", _
                                    "waiversC3", _
                                    "hostelwaiver", _
                                    "cash", _
                                    "remark", _
                                    "ReportFooter", _
                                    "joined", _
                                    "fremark", _
                                    "fcat", _
                                    "sp", _
                                    "reattempt", _
                                    "TestDate"}

            ' Each array has 101 slots, indexes 0 to 100. SArr holds each mismatching sheet header
            ' and SArrtrim the name expected at that position, both filled by the same counter j.
            Dim SArrtrim(100), SArr(100) As String
            Dim j As Object
            j = 0
            Dim k As Object
            k = 0
            ' For example, headers RegNo, Name, Subject... match at positions 0 and 1 but not at
            ' 2. That gives k = 2 so far, SArr(0) = "Subject", SArrtrim(0) = "subjects" and j = 1.
            For i = 0 To ds1.Tables("s1").Columns.Count - 1
                ' AndAlso keeps StudentArr from being indexed past its 45 entries when the sheet
                ' has extra columns. Those columns always count as mismatches with an empty
                ' expected name.
                If i < StudentArr.Length AndAlso UCase(StudentArr(i)) = UCase(ds1.Tables("s1").Columns(i).ToString) Then
                    k = k + 1
                Else
                    SArr(j) = ds1.Tables("s1").Columns(i).ToString
                    SArrtrim(j) = If(i < StudentArr.Length, StudentArr(i), "")
                    j = j + 1
                End If
            Next
            If xlconn.State = ConnectionState.Open Then
                xlconn.Close()
            End If
            ' The layout passes only when all 45 positions matched. A sheet with fewer columns
            ' leaves k below 45 and fails; one with more has a mismatch (j > 0) and fails.
            If k <> (StudentArr.Length) Or j > 0 Then
                lblstatus.Text = "The Column name in Excel Sheet is not in the required order."
                Application.DoEvents()
                DataGridView1.Visible = True
                DataGridView1.DataSource = Nothing
                DataGridView1.Columns.Clear()
                DataGridView1.Columns.Add("Column Name", "Required Column Name")
                DataGridView1.Columns.Add("Column Name1", "Column Name Present in Excel Sheet")
                DataGridView1.ReadOnly = True
                DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Dim fontName As String = "Microsoft Sans Serif"
                Dim fontSize As Integer = 10
                Dim fnt As New System.Drawing.Font(fontName, fontSize, FontStyle.Bold)
                DataGridView1.Columns(0).DefaultCellStyle.Font = fnt
                DataGridView1.Columns(1).DefaultCellStyle.Font = fnt
                ' The loop runs from 0 to j inclusive, so the grid gets one row per mismatch plus
                ' one trailing empty row.
                For i = 0 To j
                    DataGridView1.RowCount = DataGridView1.RowCount + 1
                    DataGridView1.Item(0, i).Value = SArrtrim(i)
                    DataGridView1.Item(1, i).Value = SArr(i)
                Next
                DataGridView1.Refresh()
                Exit Sub
            Else
                lblstatus.Text = "Preparing Excel Sheet to Import......"
                Application.DoEvents()
            End If

            Me.Cursor = Cursors.WaitCursor

            If xlconn.State = ConnectionState.Open Then
                xlconn.Close()
            End If
            ' The file is reopened to read every row now that the header layout has passed.
            xlconn.Open()
            cmd = New OleDbCommand("Select  * from [Sheet1$]", xlconn)
            dataadp.SelectCommand = cmd
            ds1.Clear()
            dataadp.Fill(ds1, "s1")
            ' The header row is counted in, so a sheet with 200 data rows sets totrows to 201.
            totrows = ds1.Tables("s1").Rows.Count + 1
            If xlconn.State = ConnectionState.Open Then
                xlconn.Close()
            End If
            If InStr(strFilename, ".xlsx") = 0 Then
            End If
            If xlconn.State = ConnectionState.Open Then
                xlconn.Close()
            End If

            Try
                ' Any exception from the import step is reported with its first 150 characters and
                ' ends the handler.
                Excel2Local64()
            Catch ex As Exception
                MsgBox("Error preparing Excel data to move to solrenor_azure." & Strings.Left(ex.Message, 150))
                Exit Sub
            End Try
        End If
    End Sub

End Class
