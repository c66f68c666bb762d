' Imports recipient rows from an Excel workbook into a SQL Server staging table, then sends
' WhatsApp template messages for the rows the database returns and records each outcome. On load,
' the form shows the import limit and fills the template list. Choosing a template shows its text
' and an example. Browse picks the workbook, and Import bulk copies its "sheet1" rows, tagged with
' the logged-in user name, into dbo.SendWhatsApp_Sov. Send stays disabled until an import
' succeeds; it then reads rows through sp_SendWhatsappSov, calls the external DLL once per row,
' and writes Success or Fail back per row.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class SendWhatsApp

    Dim strfilename = ""
    Dim dsClientt As New DataSet
    Dim conClientt As New OleDbConnection
    Dim daClientt As New OleDbDataAdapter
    Dim cmdBuilderClientt As New OleDbCommandBuilder
    Dim sqlClientt As New OleDbCommand
    Dim conString As String = m1.CN1
    Dim cmd As New SqlCommand
    Dim sqlCon As New SqlConnection
    Dim sqlCon2 As New SqlConnection
    Dim ds As DataSet
    Dim da As New SqlDataAdapter
    Dim dr As SqlDataReader
    Dim Conn1 As String = My.Settings.erp_main
    Dim myConnect As New SqlConnection
    Dim com1 As New SqlCommand

    'For Send
    Dim MachineType As String
    Dim TemplateID As String
    ''' <summary>
    ''' Same setting as Conn1; the count lookup, send and per-row update use this name, while import
    ''' and template lookups use Conn1.
    ''' </summary>
    Dim Conn As String = My.Settings.erp_main
    Dim template_name As String
    Dim channel As String
    Dim mobile As String
    Dim Language As String
    Dim P1 As String
    Dim P2 As String
    Dim P3 As String
    Dim Msg As String
    Dim ENo As String
    Dim AutoID As String
    Dim sqlCom As New SqlCommand
    ''' <summary>
    ''' Kept across Send clicks and cleared in cmdSend_Click's Finally, so each click loads only the
    ''' rows returned that time.
    ''' </summary>
    Dim dt As New DataTable
    Dim sqlCon1 As New SqlConnection
    Dim sqlCom1 As New SqlCommand
    Dim dt1 As New DataTable
    Dim dr1 As SqlDataReader
    Dim ReturnVal As String
    ''' <summary>
    ''' Reset on load and at the start of each send, so the final message counts one batch only.
    ''' </summary>
    Dim SuccessCnt As Integer = 0

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        If txtFileName.Text <> "" Then
            Dim dt1 As New DataTable
            Dim osBits As String
            If Environment.Is64BitOperatingSystem Then osBits = "64" Else osBits = "32"
            If conClientt.State = ConnectionState.Open Then conClientt.Close()
            ' The ACE provider is used for .xlsx files and always on 64-bit Windows, because Jet
            ' 4.0 has no 64-bit provider. Jet is used only for .xls files on 32-bit Windows. ACE
            ' reads a .xls as Excel 8.0; Excel 12.0 Xml is the .xlsx format.
            If InStr(txtFileName.Text, ".xlsx") > 0 Or osBits = "64" Then
                conClientt.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txtFileName.Text & ";Extended Properties=""" & If(InStr(txtFileName.Text, ".xlsx") > 0, "Excel 12.0 Xml", "Excel 8.0") & ";HDR=YES"";"
            Else
                conClientt.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtFileName.Text & ";Extended Properties=""Excel 8.0;HDR=Yes"";"
            End If
            conClientt.Open()
            Dim sheet1 As String = ""
            Dim cnt As Short
            ' The schema query runs again on each pass; Excel reports worksheets as table names
            ' such as "Sheet1$".
            For cnt = 0 To conClientt.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing).Rows.Count - 1
                sheet1 = conClientt.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing).Rows(cnt)("TABLE_NAME").ToString
                ' The case-insensitive substring test also accepts names like "MySheet1$"; Exit
                ' For keeps the first match.
                If InStr(UCase(sheet1), UCase("sheet1")) > 0 Then Exit For
            Next
            ' The test is repeated because, with no match, sheet1 still holds the last table name
            ' seen.
            If InStr(UCase(sheet1), UCase("sheet1")) = 0 Then
                MsgBox("Incorrect Sheet name.")
                Exit Sub
            End If
            Dim dtImport As New DataTable
            ' Brackets are needed because sheet table names end in "$"; with HDR=YES the first
            ' sheet row supplies the column names.
            Using daClientt As New OleDbDataAdapter("SELECT *  FROM [" & sheet1 & "]", conClientt)
                daClientt.Fill(dtImport)
                ' With no ColumnMappings, SqlBulkCopy maps columns by position, so the sheet's
                ' column order must match the destination table, with SovUserid added last.
                Dim dc = New DataColumn("SovUserid", GetType(String))
                dtImport.Columns.Add(dc)
                For Each row As DataRow In dtImport.Rows
                    row.SetField("SovUserid", Login.UsernameTextBox.Text)
                Next
            End Using
            conClientt.Close()
            Using cn As New SqlConnection(Conn1)
                Using sqlBC As New SqlBulkCopy(cn)
                    sqlBC.DestinationTableName = "dbo.SendWhatsApp_Sov"
                    ' The timeout is in seconds, so a large sheet may take up to 6000 seconds to
                    ' copy.
                    sqlBC.BulkCopyTimeout = 6000
                    cn.Open()
                    ' A failed write is shown and ends the import, without "Ready to send" and
                    ' without enabling Send.
                    Try
                        sqlBC.WriteToServer(dtImport)
                    Catch ex As Exception
                        MsgBox("Exc: " + ex.Message) : Exit Sub
                    Finally
                        cn.Close()
                    End Try
                End Using

            End Using
            MsgBox("Ready to send")
            ' Enabling Send here is the only way a successful import unlocks sending.
            cmdSend.Enabled = True
        Else
            ' An empty file name also disables Send, even after an earlier successful import.
            cmdSend.Enabled = False
            MsgBox("Please select your excel file")
        End If
    End Sub

    Private Sub Invisible1()
        lblImport.Visible = False
        lblImportCnt.Visible = False
    End Sub

    Private Sub Visible1()
        lblImport.Visible = True
        lblImportCnt.Visible = True
    End Sub

    Private Sub LoadTemplates()
        cmbTemp.Items.Clear()
        sqlCon = New SqlConnection(Conn1)
        Try
            sqlCon.Open()
            ds = New DataSet
            ' Runs as a text command, passing 'TemplateName' as the procedure's first positional
            ' argument; column 0 of each row becomes a combo entry.
            da = New SqlDataAdapter("sp_Sov_GetWhatsAppTemplate 'TemplateName'", sqlCon)
            da.Fill(ds, "Templates")
            If ds.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    cmbTemp.Items.Add(ds.Tables(0).Rows(i).Item(0))
                Next
            End If
        Catch ex As Exception
        Finally
            ' Errors are swallowed, so a failed lookup just leaves the combo with whatever entries
            ' were added before the failure.
            sqlCon.Close()
        End Try
    End Sub

    Private Sub SendWhatsApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblExMsg.Visible = False
        lblTempMsg.Visible = False
        cmdSend.Enabled = False
        ProgressBar1.Visible = False
        lblPercent.Visible = False
        SuccessCnt = 0

        sqlCon = New SqlConnection(Conn)
        sqlCom = New SqlCommand("sp_getWhatsAppCnt", sqlCon)
        sqlCom.CommandType = CommandType.StoredProcedure
        Try
            sqlCon.Open()
            dr = sqlCom.ExecuteReader
            While dr.Read
                ' If several rows come back, the label keeps the last row's first column.
                lblMaxRecCnt.Text = "Maximum Number of Record to be Imported : " & dr(0).ToString
            End While
        Catch
        Finally
            sqlCon.Close()
            sqlCom.Dispose()
            sqlCon.Dispose()
        End Try

        If Environment.Is64BitOperatingSystem Then
            MachineType = "64"
        Else
            MachineType = "32"
        End If

        Call LoadTemplates()

        ' Change_Resolution gets False only when the form is exactly 1024 wide, and True for every
        ' other width.
        If Me.Width = 1024 Then
            Change_Resolution(Me, False)
        Else
            Change_Resolution(Me, True)
        End If
        Invisible1()
    End Sub

    Private Sub cmbTemp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemp.SelectedIndexChanged
        If cmbTemp.Text <> "" Then
            cmd = New SqlCommand
            sqlCon2 = New SqlConnection
            sqlCon2.ConnectionString = Conn1
            cmd = New SqlCommand("sp_Sov_GetWhatsAppTemplate", sqlCon2)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@Option", "ExampleMsg")
            cmd.Parameters.AddWithValue("@TemplateName", cmbTemp.Text)
            Try
                sqlCon2.Open()
                dr = cmd.ExecuteReader
                While dr.Read
                    ' A text longer than 165 characters is shown as its first 165 characters, a
                    ' line break, then the text from index 166 onward; with several rows, the last
                    ' row's text wins.
                    If dr(0).ToString().Length > 165 Then
                        lblTempMsg.Text = "Template Message: " & dr(0).ToString().Substring(0, 165) & vbCrLf & dr(0).ToString().Substring(166)
                    Else
                        lblTempMsg.Text = "Template Message: " & dr(0)
                    End If

                    If dr(1).ToString().Length > 165 Then
                        lblExMsg.Text = "Example Message: " & dr(1).ToString().Substring(0, 165) & vbCrLf & dr(1).ToString().Substring(166)
                    Else
                        lblExMsg.Text = "Example Message: " & dr(1)
                    End If
                End While
            Catch ex As Exception
            Finally
                sqlCon2.Close()
            End Try
            lblTempMsg.Visible = True
            ' The labels are placed at fixed positions each time a template is chosen, not only
            ' when it is first shown.
            lblTempMsg.Location = New Point(5, 240)
            lblExMsg.Visible = True
            lblExMsg.Location = New Point(5, 350)
        End If
    End Sub

    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click
        lblImport.Visible = False
        lblImportCnt.Visible = False
        ' The reminder exists because import copies columns by position, so the workbook must keep
        ' the downloaded layout.
        Dim i As Integer = MsgBox("Please make sure that your Excel should exactly match with the downloaded template.", MsgBoxStyle.OkCancel)
        ' Cancel leaves the current file name in place.
        If i = vbOK Then
            With OpenFileDialog1
                .Title = "Browsing for an Excel File"
                ' A single filter entry covers both .xls and .xlsx, which cmdImport_Click tells
                ' apart by the ".xlsx" substring.
                .Filter = "All Excel Files|*.xls;*.xlsx"
                .FilterIndex = 1
                .InitialDirectory = "c:\"
                .ShowDialog()
            End With
            txtFileName.Text = OpenFileDialog1.FileName
        Else
            Exit Sub
        End If
    End Sub

    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        Dim sms As New SendWhatsAppDLL.SendWhatsApp
        SuccessCnt = 0
        sqlCon = New SqlConnection(Conn)
        sqlCom = New SqlCommand("sp_SendWhatsappSov", sqlCon)
        sqlCom.CommandType = CommandType.StoredProcedure
        sqlCom.Parameters.AddWithValue("@Options", "Select")
        Try
            sqlCon.Open()
            dr = sqlCom.ExecuteReader
            ' If no rows are returned, nothing is sent and no count message appears.
            If dr.HasRows Then
                dt.Load(dr)
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        ' Columns are read by position: 0 template, 1 channel, 2 mobile, 3
                        ' language, 4 to 6 parameters, 7 message text, 8 row ID. A DBNull in any
                        ' of them throws, which ends the loop at the Catch; rows already processed
                        ' keep their updates.
                        template_name = dt.Rows(i)(0)
                        channel = dt.Rows(i)(1)
                        mobile = dt.Rows(i)(2)
                        Language = dt.Rows(i)(3)
                        P1 = dt.Rows(i)(4)
                        P2 = dt.Rows(i)(5)
                        P3 = dt.Rows(i)(6)
                        Msg = dt.Rows(i)(7)
                        AutoID = dt.Rows(i)(8)
                        ReturnVal = sms.SendWhatsAppMsg(template_name, channel, mobile, Language, P1, P2, P3, Msg)
                        ' Only the exact return "1" counts as delivered; any other value,
                        ' including an empty string, is recorded as Fail.
                        If ReturnVal = "1" Then
                            UpdateTable(mobile, ENo, AutoID, "Success")
                            SuccessCnt = SuccessCnt + 1
                        Else
                            UpdateTable(mobile, ENo, AutoID, "Fail")
                        End If
                    Next
                    ' For example, 10 rows with 7 returns of "1" shows "7 messages have been
                    ' delivered."
                    MsgBox(SuccessCnt.ToString() + " messages have been delivered.")
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc: " + ex.Message)
        Finally
            sqlCon.Close()
            sqlCon.Dispose()
            sqlCom.Dispose()
            dt.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Update option with the row ID and the remark; this uses its own connection,
    ''' separate from the one cmdSend_Click opened.
    ''' </summary>
    Private Sub UpdateTable(MobileNo, ENo, AutoID, SentRemarks)
        sqlCon1 = New SqlConnection(Conn)
        sqlCom1 = New SqlCommand("sp_SendWhatsappSov", sqlCon1)
        sqlCom1.CommandType = CommandType.StoredProcedure
        sqlCom1.Parameters.AddWithValue("@Options", "Update")
        sqlCom1.Parameters.AddWithValue("@ID", AutoID)
        sqlCom1.Parameters.AddWithValue("@SentRemarks", SentRemarks)
        Try
            sqlCon1.Open()
            sqlCom1.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            sqlCon1.Close()
            sqlCon1.Dispose()
            sqlCom1.Dispose()
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the downloadable import template through the shell's default handler for the
        ' address.
        System.Diagnostics.Process.Start("https://templates.example/WhatsApp_TEMPLATES/WhatsAppTemplate.xlsx")
    End Sub

End Class
