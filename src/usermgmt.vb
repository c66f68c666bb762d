' Fills in, previews and prints a one-page user activation request form. Button2 looks up the
' typed employee code in the passpassv table. It first counts matches through a stored procedure,
' then loads the row into the form's text boxes, date pickers and module check boxes, and attaches
' PrintUseractivation to the preview. PrintUseractivation_PrintPage draws the form from whatever
' those controls hold at drawing time, so edits made after loading show up in the preview and the
' printout. Three zoom buttons and a print button work on the same document, and each module check
' box shows or hides its own panel.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class Usermgmt

    Private Sub Usermgmt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs once when the form loads, passing the form and True to the shared ERPHOME helper.
        Call ERPHOME.Change_Resolution(Me, True)
    End Sub

    Private Sub Usermgmt_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Runs on every repaint, so both ERPHOME calls repeat each time the form is redrawn. The
        ' same theme string goes to both, and setobjects also gets white as its colour.
        Call ERPHOME.formback("Sovereign2012", Me, e)
        Call ERPHOME.setobjects(sender, Color.FromArgb(255, 255, 255), "Sovereign2012")
    End Sub

    ''' <summary>
    ''' Draws the whole form on one page at fixed coordinates, with labels at x 30 and values at x
    ''' 350, each row 32 units below the last. y starts at 10 and becomes 42 for the title, 74 for
    ''' the salutation, 90 for the request line and 122 for item 01. Item n therefore sits at 122 +
    ''' 32 (n - 1), which puts item 16 at 602.
    ''' </summary>
    Private Sub PrintUseractivation_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PrintUseractivation.PrintPage

        ' NoClip lets the declaration paragraphs show even where their text reaches outside the
        ' layout rectangles they are given.
        Dim StringFormatReceipts As New StringFormat(StringFormatFlags.NoClip)
        Dim StringFormatTrailingSpaces As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
        ' Used only for the two signature captions, which are anchored at x 730 (pos + 700)
        ' instead of at the left column.
        Dim stringformatright As New StringFormat(StringFormatFlags.DirectionRightToLeft)
        StringFormatReceipts.LineAlignment = StringAlignment.Near
        StringFormatTrailingSpaces.LineAlignment = StringAlignment.Center
        Dim yPos As Single = 0

        Dim XPos As Single = ev.MarginBounds.Left

        Dim LinesPerPage As Single = 0

        Dim TopMargin As Single = ev.MarginBounds.Top
        Dim str As String = Nothing

        'Font
        Dim printFont As New Font("Tahoma", 10)
        Dim Detailpfont As New Font("Verdana", 12)
        Dim TextBrush As New SolidBrush(Color.Black)
        LinesPerPage = (ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics))

        Dim adpos As Integer
        Dim pos As Integer
        Dim tpos As Integer

        Dim Text As String = ""
        Dim imry As Integer = 0
        Dim y As Integer
        adpos = 220
        Dim xpostmv As Integer = 610
        pos = 30
        tpos = 350
        '-------Left Margin
        Dim lmargin As Integer = 10

        y = lmargin

        y = y + 32
        ' The 30 leading spaces push the title right from x 30, so its position depends on the
        ' width of a space in this font rather than on a measured centre.
        ev.Graphics.DrawString(Space(30) + "SOVEREIGN CENTRAL USER ACTIVATION FORM ", Detailpfont, TextBrush, pos, y, StringFormatTrailingSpaces)
        y = y + 32

        ev.Graphics.DrawString("Dear(Sir / Madam)", printFont, TextBrush, pos, y)
        y = y + 16
        ev.Graphics.DrawString("Kindly Activate My Account in SOLRENOR' s Central Server. The Details of my account are,", printFont, TextBrush, pos, y)
        y = y + 32

        ev.Graphics.DrawString("01." + Space(4) + "Employee(Code)", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(empcodeT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("02." + Space(4) + "Employee Name", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(empnameT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("03." + Space(4) + "Working at SOLRENOR", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(cmbcent.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("04." + Space(4) + "Department", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(deptT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("05." + Space(4) + "Designation", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(desigT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("06." + Space(4) + "Mobile", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(mobileT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("07." + Space(4) + "Mail-ID", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(mailT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("08." + Space(4) + "Date of birth (As per Records)", printFont, TextBrush, pos, y)
        ' Parses the picker's displayed text back into a date under the current culture, then
        ' prints day, short month and year, for example 05 Mar 1990 in an English culture.
        ev.Graphics.DrawString(Convert.ToDateTime(DateTimePicker1.Text).ToString("dd MMM yyyy"), printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("09." + Space(4) + "Date of Birth (Actuals)", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(Convert.ToDateTime(DateTimePicker2.Text).ToString("dd MMM yyyy"), printFont, TextBrush, tpos, y)
        y = y + 32
        '-------------short name
        ev.Graphics.DrawString("10." + Space(4) + "Employee Short Name( Max 10 Chars)", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(tsname.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("11." + Space(4) + "Username", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(unameT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ' Only the label is drawn here; no value is printed beside Password.
        ev.Graphics.DrawString("12." + Space(4) + "Password", printFont, TextBrush, pos, y)
        y = y + 32
        ev.Graphics.DrawString("13." + Space(4) + "Controlling Centres", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(controlsT.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("14." + Space(4) + "Account Type", printFont, TextBrush, pos, y)
        ev.Graphics.DrawString(ComboBox1.Text, printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("15." + Space(4) + "Request Date", printFont, TextBrush, pos, y)
        ' The request date is the day the page is drawn, not a value from the loaded record.
        ev.Graphics.DrawString(Today().ToString("dd MMM yyyy"), printFont, TextBrush, tpos, y)
        y = y + 32
        ev.Graphics.DrawString("16." + Space(4) + "Modules", printFont, TextBrush, pos, y)
        ' Builds a comma-separated list of ticked modules in a fixed order: Admissions, Timetable,
        ' Examinations, Feedbacks. With Admissions and Examinations ticked, the line reads
        ' Admissions,Examinations; with none ticked, it is empty. strRep is an Object, so the = ""
        ' tests are late-bound string comparisons.
        Dim strRep As Object = ""
        If checkadmin.Checked = True Then
            strRep = "Admissions"
        End If
        If checktime.Checked = True Then
            If strRep = "" Then strRep = strRep & "Timetable" Else strRep = strRep & ",Timetable"
        End If
        If checkexam.Checked = True Then
            If strRep = "" Then strRep = strRep & "Examinations" Else strRep = strRep & ",Examinations"
        End If
        If checkfeed.Checked = True Then
            If strRep = "" Then strRep = strRep & "Feedbacks" Else strRep = strRep & ",Feedbacks"
        End If

        ev.Graphics.DrawString(strRep, printFont, TextBrush, tpos, y)
        y = y + 32

        ' After item 16 at 602, y is 634 for this heading and 666 for the top of the paragraph
        ' box.
        ev.Graphics.DrawString(Space(60) + "DECLARATION", Detailpfont, TextBrush, pos, y)
        y = y + 32
        ' The paragraph wraps inside a box 760 wide and 200 high, but y then advances by only 128.
        ' The signature caption at 794 is placed by that step, not by how tall the wrapped text
        ' turns out.
        Dim layout As New RectangleF(pos, y, 760, 200)
        ev.Graphics.DrawString(Space(15) + " I____________________________________S/D of Sri _____________________________________ do  hereby take an oath of confidentiality.  I will never make any misuse to the data accessibility. I also declare that I’ll not share my user ID and password  to any body  in or outside the company even if it is instructed by the superior.  I understand that all the transactions on the server are tracked on the user ID and I’ll be responsible  for any use / misuse through this ID.", printFont, TextBrush, layout, StringFormatReceipts)
        y = y + 128
        ev.Graphics.DrawString("Signature of Employee" + Space(8), printFont, TextBrush, pos + 700, y, stringformatright)
        y = y + 32

        ' The heading sits at 826 and the approval box starts at 858, 70 high. The next step is
        ' only 48, which puts Place at 906, Date at 938 and the centre head's caption at 954.
        ev.Graphics.DrawString(Space(40) + "DECLARATION BY THE CENTRE HEAD", Detailpfont, TextBrush, pos, y)
        y = y + 32
        Dim layout1 As New RectangleF(pos, y, 760, 70)

        ev.Graphics.DrawString(Space(15) + " I hereby approve the creation of this account as per the details provided. I also undertake the responsibility to inform Ixretor, in case, the employee gets transferred or leaves the organisation.", printFont, TextBrush, layout1, StringFormatReceipts)
        y = y + 48
        ev.Graphics.DrawString("Place:", Detailpfont, TextBrush, pos, y)
        y = y + 32
        ev.Graphics.DrawString("Date:", Detailpfont, TextBrush, pos, y)
        y = y + 16
        ev.Graphics.DrawString("Signature of Centre Head" + Space(8), printFont, TextBrush, pos + 700, y, stringformatright)
        y = y + 32
        ' The form is always a single page; nothing here continues it onto another page.
        ev.HasMorePages = False
        TextBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Loads one employee by code, and a blank code does nothing. A row count from sprowcount_table
    ''' comes first. Only a count above zero leads to reading the full row and refreshing the
    ''' preview; otherwise a message reports that no records were found.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Not Trim(empcodeT.Text) = "" Then
            Dim conn As SqlConnection = New SqlConnection(My.Settings.solrenor_azure)
            Dim cmd As SqlCommand = New SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "sprowcount_table"
            ' The stored procedure receives the table name and a WHERE-style condition as strings,
            ' and its result is read back with ExecuteScalar.
            Dim tbname As Object = New SqlParameter("@tablename", SqlDbType.VarChar)
            cmd.Parameters.Add(tbname)
            tbname.Value = "passpassv"
            Dim param2 As New SqlParameter("@condition", SqlDbType.VarChar)
            cmd.Parameters.Add(param2)
            ' The condition is a SQL fragment handed to the stored procedure. Single quotes are
            ' doubled so the typed code stays inside its literal. Only the code itself matches, so
            ' "12" finds neither "A123" nor "1200".
            param2.Value = " empcode = '" & Replace(Trim(empcodeT.Text), "'", "''") & "'"
            Dim pcount As Object
            cmd.Connection = conn
            conn.Open()
            ' ExecuteScalar returns the first column of the first row. pcount is an Object, so the
            ' > 0 test below is late-bound.
            pcount = cmd.ExecuteScalar
            conn.Close()

            If pcount > 0 Then

                ' The OLE DB string is the same SQL Server setting with the SQLOLEDB provider put
                ' in front of it.
                Dim oledbconnstr As String = "Provider=SQLOLEDB;" & My.Settings.solrenor_azure

                Dim oledbconnstring As OleDbConnection = New OleDbConnection(oledbconnstr)
                Dim cds As New DataSet
                ' The adapter is built from the connection string itself, so Fill opens and closes
                ' its own connection.
                Dim oledbda As OleDbDataAdapter = New OleDbDataAdapter("Select * from passpassv where empcode = ?", oledbconnstr)
                ' This matches the code exactly, as the count above does, so both queries match the
                ' same rows. The value goes in as a positional ? parameter, so its quotes are left
                ' as typed.
                oledbda.SelectCommand.Parameters.AddWithValue("?", Trim(empcodeT.Text))
                Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(oledbda)
                cds.Clear()
                cds.Reset()
                ' Filling a freshly cleared and reset DataSet makes the loaded rows table 0. If
                ' several rows share the code, only the first one is shown.
                oledbda.Fill(cds, "fd")
                Dim fieldd As Object = ""
                ' Only the first column of the first row is tested for DBNull; the other columns
                ' are copied as they come.
                If Not IsDBNull(cds.Tables(0).Rows(0).Item(0)) Then
                    empcodeT.Text = cds.Tables(0).Rows(0).Item("empcode")
                    empnameT.Text = cds.Tables(0).Rows(0).Item("empname")
                    cmbcent.Text = cds.Tables(0).Rows(0).Item("centre")
                    deptT.Text = cds.Tables(0).Rows(0).Item("department")
                    desigT.Text = cds.Tables(0).Rows(0).Item("designation")
                    mobileT.Text = cds.Tables(0).Rows(0).Item("candidatemobile")
                    mailT.Text = cds.Tables(0).Rows(0).Item("candidatemailid")
                    unameT.Text = cds.Tables(0).Rows(0).Item("username")
                    ' The password box is emptied on every load and is not filled from the row.
                    passT.Text = ""

                    controlsT.Text = cds.Tables(0).Rows(0).Item("centres")

                    ComboBox1.Text = cds.Tables(0).Rows(0).Item("actype")

                    ' The dates go into the pickers as values. PrintPage parses their text back with
                    ' Convert.ToDateTime under the current culture.
                    DateTimePicker1.Value = Convert.ToDateTime(cds.Tables(0).Rows(0).Item("dobr"))
                    DateTimePicker2.Value = Convert.ToDateTime(cds.Tables(0).Rows(0).Item("doba"))
                    tsname.Text = cds.Tables(0).Rows(0).Item("sname")
                    ' Each module flag is copied into its check box. Setting Checked fires that
                    ' box's CheckedChanged handler when the value changes, which shows or hides
                    ' the matching panel.
                    If cds.Tables(0).Rows(0).Item("admissions") = True Then
                        checkadmin.Checked = True
                    Else
                        checkadmin.Checked = False
                    End If
                    If cds.Tables(0).Rows(0).Item("examinations") = True Then
                        checkexam.Checked = True
                    Else
                        checkexam.Checked = False
                    End If
                    If cds.Tables(0).Rows(0).Item("timetable") = True Then
                        checktime.Checked = True
                    Else
                        checktime.Checked = False
                    End If
                    If cds.Tables(0).Rows(0).Item("feedback") = True Then
                        checkfeed.Checked = True
                    Else
                        checkfeed.Checked = False
                    End If
                End If
                oledbconnstring.Close()
                ' Attaching the document and calling InvalidatePreview makes the control run
                ' PrintPage again, so the preview shows the values just loaded; AutoZoom fits the
                ' page to the control.
                PrintPreviewControl1.Document = PrintUseractivation
                PrintPreviewControl1.AutoZoom = True
                PrintPreviewControl1.InvalidatePreview()
            Else
                MsgBox("Sorry no records found.")
            End If

        Else

        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The first click only reveals the preview and attaches the document, without zooming. A
        ' later click sets the zoom to 150 percent.
        If PrintPreviewControl1.Visible = False Then
            PrintPreviewControl1.Visible = True
            PrintPreviewControl1.Document = PrintUseractivation
            Exit Sub
        End If

        PrintPreviewControl1.Zoom = 1.5
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Same first-click behaviour as Button3; later clicks set the zoom to 100 percent.
        If PrintPreviewControl1.Visible = False Then
            PrintPreviewControl1.Visible = True
            PrintPreviewControl1.Document = PrintUseractivation
            Exit Sub
        End If
        PrintPreviewControl1.Zoom = 1.0
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Same first-click behaviour as Button3; later clicks set the zoom to 50 percent.
        If PrintPreviewControl1.Visible = False Then
            PrintPreviewControl1.Visible = True
            PrintPreviewControl1.Document = PrintUseractivation
            Exit Sub
        End If
        PrintPreviewControl1.Zoom = 0.5
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Printing goes ahead only when the dialog returns OK. The printer chosen there is kept in
        ' the document's PrinterSettings.
        PrintDialog.Document = PrintUseractivation
        If PrintDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim PaperSize As New PaperSize("A4", 297, 210)
            Dim mypagesettings As PageSettings
            mypagesettings = PrintUseractivation.DefaultPageSettings
            ' Margins are in hundredths of an inch, so 50 gives half an inch on each side.
            ' PrintPage draws at fixed positions rather than from MarginBounds, so these margins
            ' do not move the drawn text.
            mypagesettings.Margins.Top = 50
            mypagesettings.Margins.Left = 50
            mypagesettings.Margins.Right = 50
            mypagesettings.Margins.Bottom = 50

            mypagesettings.Landscape = False
            mypagesettings.Color = False
            'False for Monochrome

            PaperSize = PrintUseractivation.PrinterSettings.PaperSizes.Item(0)
            Dim c1 As ComboBox = New ComboBox()
            c1.Items.Add(PaperSize)
            c1.SelectedIndex = 0

            PrintUseractivation.DefaultPageSettings.PaperSize = PrintUseractivation.PrinterSettings.PaperSizes.Item(c1.SelectedIndex)
            ' The preview leaves its own controller on the document; print to the printer.
            PrintUseractivation.PrintController = New StandardPrintController()
            PrintUseractivation.Print()
        End If
    End Sub

    ''' <summary>
    ''' Ticked shows the admissions panel at a height of 100; unticked hides it and leaves its
    ''' height as it is. The other three module boxes follow the same pattern, each with its own
    ''' panel.
    ''' </summary>
    Private Sub checkadmin_CheckedChanged(sender As Object, e As EventArgs) Handles checkadmin.CheckedChanged
        If checkadmin.Checked = True Then
            Panel14.Visible = True
            Panel14.Height = 100
        Else
            Panel14.Visible = False
        End If

    End Sub

    Private Sub checktime_CheckedChanged(sender As Object, e As EventArgs) Handles checktime.CheckedChanged
        If checktime.Checked = True Then
            Panel15.Visible = True
            Panel15.Height = 100
        Else
            Panel15.Visible = False
        End If
    End Sub

    Private Sub checkexam_CheckedChanged(sender As Object, e As EventArgs) Handles checkexam.CheckedChanged
        If checkexam.Checked = True Then
            Panel16.Visible = True
            Panel16.Height = 100
        Else
            Panel16.Visible = False
        End If

    End Sub

    Private Sub checkfeed_CheckedChanged(sender As Object, e As EventArgs) Handles checkfeed.CheckedChanged
        If checkfeed.Checked = True Then
            Panel17.Visible = True
            Panel17.Height = 100
        Else
            Panel17.Visible = False
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

    End Sub

    Private Sub passT_TextChanged(sender As Object, e As EventArgs) Handles passT.TextChanged

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

End Class
