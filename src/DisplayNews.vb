' Loads the current module's unexpired news from the NewsT table, newest first, and builds the
' display at runtime: a goldenrod group box holding a scrolling panel with one read-only text box
' per item, each text box containing a link label. A click on a link opens a new window with the
' item's date, subject and description, and keeps that text in txtMsg for the print handler. When
' news is found, DisplayControls also creates the search button, which Load then wires to open
' SearchNews. Printing relies on an earlier link click, because only that assigns txtMsg.
Imports System.Data.SqlClient
Public Class DisplayNews

#Region "Variable Declarations"

    Private str As String
    Private Str1 As String

    Dim da As New SqlDataAdapter
    Dim ds As DataSet
    Dim i As Integer

    Dim sqlCon As New SqlConnection
    Dim subj As String
    Dim Descript As String
    Dim PubBy As String
    Dim PubOn As Date
    Dim ExpDat As Date

    Public BtnSearch As Button
    Public lblSearch As Label
    Public txtSearch As TextBox
    Dim txtHidden As TextBox

    Dim txtMsg As TextBox

    Dim Bold1 As Font
    Dim Bold2 As Font
    Dim Bold3 As Font

    Dim panel1 As Panel
    Dim LNK As LinkLabel

#End Region

    ''' <summary>
    ''' Connection string read from application settings when the form is constructed, then reused
    ''' by each DisplayControls call.
    ''' </summary>
    Dim Conn As String = My.Settings.campus_db


#Region "DisplayControls"
    Private Sub DisplayControls(ByVal sqlText, ByVal ModuleName)
        Bold1 = New Font(Me.Font.FontFamily, 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Bold2 = New Font(Me.Font.FontFamily, 9, FontStyle.Bold, GraphicsUnit.Pixel)
        Bold3 = New Font(FontFamily.GenericMonospace, 9, FontStyle.Regular, GraphicsUnit.Pixel)

        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        sqlCon.Open()

        ds = New DataSet

        da = New SqlDataAdapter(sqlText, sqlCon)
        ' A missing module name is sent as an empty string rather than Nothing, so the parameter
        ' always has a value.
        da.SelectCommand.Parameters.AddWithValue("@ModuleName", If(ModuleName, ""))
        da.Fill(ds, "NewsT")

        Dim GrpBox As New GroupBox
        GrpBox.Refresh()
        GrpBox.Size = New Point(320, 460)
        GrpBox.Dock = DockStyle.Right
        GrpBox.BackColor = Color.Goldenrod
        GrpBox.Font = Bold2

        ' Layout counters: j is each text box's x and l its y. k1 = 0 keeps x at 10, and k2 = 80
        ' matches the 80-pixel box height, so rows sit at y 33, 113, 193 and so on.
        Dim i As Integer
        Dim j As Integer = 10
        Dim l As Integer = 33
        Dim k1 As Integer = 0
        Dim k2 As Integer = 80

        panel1 = New Panel
        panel1.Location = New System.Drawing.Point(20, 43)
        panel1.Size = New System.Drawing.Point(280, 480)


        If ds.Tables(0).Rows.Count > 0 Then
            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' Columns are read by ordinal, not by name, so reordering the SELECT list breaks
                ' these assignments. A NULL in any column fails the conversion.
                subj = ds.Tables(0).Rows(i)(0)
                Descript = ds.Tables(0).Rows(i)(1)
                PubOn = ds.Tables(0).Rows(i)(2)
                PubBy = ds.Tables(0).Rows(i)(3)
                ExpDat = ds.Tables(0).Rows(i)(4)
                Controls.Add(GrpBox)

                GrpBox.Controls.Add(panel1)

                Dim TxtBox As New TextBox
                TxtBox.Name = "Textbox1"
                TxtBox.Size = New Size(200, 80)
                TxtBox.Location = New Point(j, l)
                TxtBox.Multiline = True
                TxtBox.ReadOnly = True
                TxtBox.Font = Bold1
                TxtBox.ForeColor = Color.White

                ' Date plus upper-case subject. It is appended after "..." in the link text so the
                ' click handler can split the two parts apart again.
                txtHidden = New TextBox
                txtHidden.Text = Format(PubOn, "dd-MMM-yyyy") & vbCrLf & subj.ToUpper()
                txtHidden.Visible = False

                LNK = New LinkLabel
                LNK.Text = Descript & "..." & vbCrLf & txtHidden.Text
                LNK.Size = New Size(400, 35)
                ' The link is placed relative to its text box. For i ≥ 1, l = 33 + 80·i, so l −
                ' 80·i is always 33; for example, i = 2 gives 193 − 160 = 33. The first link sits
                ' at y 35.
                If i = 0 Then
                    LNK.Location = New Point(0, 35)
                Else
                    LNK.Location = New Point(0, l - (80 * i))
                End If
                ' Adding the link to TxtBox.Controls below moves it out of the form, so its final
                ' parent is the text box.
                LNK.Parent = Me
                AddHandler LNK.LinkClicked, AddressOf lnk_LinkClicked

                ' The visible box truncates the subject to 30 characters, while the link text
                ' keeps the full subject.
                TxtBox.Text = Format(PubOn, "dd-MMM-yyyy") & vbCrLf & Mid(subj.ToUpper(), 1, 30)

                TxtBox.TextAlign = HorizontalAlignment.Left

                TxtBox.Controls.Add(LNK)

                panel1.AutoScroll = True
                panel1.Controls.Add(TxtBox)

                GrpBox.Visible = True
                GrpBox.Location = New Point(370, 30)
                GrpBox.Text = "campus_db News - " & ModuleName

                j += k1
                l += k2
            Next
        Else
            ' With no rows, the method exits before creating the search controls, so BtnSearch
            ' stays Nothing.
            MsgBox("Sorry, No News is found.")
            Exit Sub
        End If
        lblSearch = New Label()
        lblSearch.Location = New Drawing.Point(14, 550)
        lblSearch.Text = "Search on Subject/News"
        lblSearch.Font = Bold2
        lblSearch.Size = New Point(130, 70)
        GrpBox.Controls.Add(lblSearch)

        txtSearch = New TextBox
        txtSearch.Location = New Point(150, 550)
        txtSearch.Text = ""
        txtSearch.Font = Bold2
        txtSearch.Size = New Size(150, 80)
        GrpBox.Controls.Add(txtSearch)

        BtnSearch = New Button
        BtnSearch.Location = New Point(150, 580)
        BtnSearch.Text = "Search"
        BtnSearch.Font = Bold2
        BtnSearch.Size = New Point(100, 40)
        GrpBox.Controls.Add(BtnSearch)

    End Sub
#End Region

    Private Sub DisplayNews_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only rows for this module whose ExpiryDate is not earlier than the server's current date
        ' and time, newest PublishedOn first. The module name is passed as a parameter, not
        ' concatenated.
        str = "Select Subjects,Descriptions,PublishedOn,PublishedBy,ExpiryDate from NewsT where ModuleName=@ModuleName and ExpiryDate>=getDate() order by PublishedOn Desc"
        DisplayControls(str, m1.ModuleName)
        ' Needed because BtnSearch exists only when DisplayControls found at least one row.
        If BtnSearch IsNot Nothing Then
            AddHandler BtnSearch.Click, AddressOf SearchNewsForm
        End If
    End Sub

#Region "Link-Click-Event"

    ''' <summary>
    ''' Rebuilds the full item from the clicked link's text, which has the form description + "..."
    ''' + date and subject, and shows it in a new window.
    ''' </summary>
    Private Sub lnk_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Dim GrpBox As New GroupBox
        txtMsg = New TextBox
        Dim lnkLbl As LinkLabel = CType(sender, LinkLabel)
        Dim lbl As New TextBox

        ' LastIndexOf is zero-based and Mid is one-based, so +4 lands just past the dots. If "..."
        ' starts at index 3, Mid starts at position 7, the first character after the dots, and the
        ' oversized length simply runs to the end.
        lbl.Text = Mid(lnkLbl.Text, lnkLbl.Text.LastIndexOf("...") + 4, Len(lnkLbl.Text))
        ' Mid(text, 1, idx) takes the idx characters before the last "...", which is the
        ' description. The result is date, subject, a blank line, then the description.
        txtMsg.Text = lbl.Text & vbCrLf & vbCrLf & Mid(lnkLbl.Text, 1, lnkLbl.Text.LastIndexOf("..."))

        Dim frm As New Form

        ' The form is shown first, and its size and position are set afterwards.
        frm.Show()
        frm.Height = 600
        frm.Width = 650
        frm.MaximizeBox = False
        frm.MinimizeBox = False
        frm.StartPosition = FormStartPosition.CenterScreen

        GrpBox.Size = New Point(650, 600)

        txtMsg.Size = New Point(630, 600)
        txtMsg.Location = New Point(15, 15)
        txtMsg.ScrollBars = ScrollBars.Both
        txtMsg.Multiline = True

        GrpBox.Controls.Add(txtMsg)
        frm.Controls.Add(GrpBox)
    End Sub
#End Region

    Private Sub SearchNewsForm(ByVal sender As Object, ByVal e As System.EventArgs)
        SearchNews.Show()
    End Sub

    ''' <summary>
    ''' Draws whatever the last link click put in txtMsg, in the monospace font at (20, 20). Until a
    ''' link has been clicked, txtMsg is Nothing.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.DrawString(txtMsg.Text, Bold3, Brushes.DarkBlue, 20, 20)
    End Sub
End Class
