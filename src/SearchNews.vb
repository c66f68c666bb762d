' Searches the news entries of one module for the text typed in DisplayNews and shows each match
' as a clickable entry. Clicking an entry opens a separate window with its full text. The Load
' handler runs a parameterised query and fills a DataSet. For every row it builds a read-only text
' box holding the date and subject, with a LinkLabel placed inside it. The link text joins
' description, date and subject around "...", and lnk_LinkClicked splits that text back apart, so
' both methods depend on that exact layout.
Imports System.Data
Imports System.Data.SqlClient

Public Class SearchNews
    Dim str As String
    Dim da As New SqlClient.SqlDataAdapter
    Dim ds As DataSet
    Dim i As Int32
    Dim sqlCon As New SqlClient.SqlConnection
    Dim subj As String
    Dim Descript As String
    Dim PubBy As String
    Dim PubOn, ExpDat As Date
    Dim txthidden As TextBox
    Dim panel1 As Panel
    Dim Bold1, Bold2, Bold3 As Font
    Dim LNK As LinkLabel
    ''' <summary>
    ''' Connection string read from application settings; the connection is opened and closed around
    ''' the single Fill in Load.
    ''' </summary>
    Dim Conn As String = My.Settings.solrenor_azure
    Private Sub SearchNews_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer
        Dim y As Integer
        Dim dx As Integer
        Dim dy As Integer
        ModuleName = "TimeTable And Course Management"
        ' One @Search value is matched against both subject and description, and results come
        ' newest first, which sets the top-to-bottom order of the entries.
        str = "Select Subjects,Descriptions,PublishedOn,PublishedBy,ExpiryDate from NewsT where (ModuleName=@ModuleName) And (Subjects LIKE @Search or Descriptions LIKE @Search) Order By PublishedOn Desc"

        Bold1 = New Font(Me.Font.FontFamily, 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Bold2 = New Font(Me.Font.FontFamily, 9, FontStyle.Bold, GraphicsUnit.Pixel)
        Bold3 = New Font(System.Drawing.FontFamily.GenericMonospace, 9, FontStyle.Regular, GraphicsUnit.Pixel)

        sqlCon = New SqlClient.SqlConnection
        sqlCon.ConnectionString = Conn
        sqlCon.Open()
        ds = New DataSet
        da = New SqlClient.SqlDataAdapter(str, sqlCon)
        da.SelectCommand.Parameters.AddWithValue("@ModuleName", ModuleName)
        ' Wrapping the search text in % turns the LIKE into a substring match anywhere in the
        ' column.
        da.SelectCommand.Parameters.AddWithValue("@Search", "%" & DisplayNews.txtSearch.Text & "%")
        da.Fill(ds, "NewsT")
        sqlCon.Close()
        Dim grbox As New GroupBox
        grbox.Refresh()
        grbox.Size = New Point(320, 460)
        grbox.Dock = DockStyle.Right
        grbox.BackColor = System.Drawing.Color.Goldenrod
        grbox.Font = Bold2
        ' a and b give the top-left corner of the next text box; c=0 keeps every box at x=10 and
        ' d=80 steps down one box height, so row i sits at y=33+80*i (row 2 at 193).
        Dim a As Integer = 10
        Dim b As Integer = 33
        Dim c As Integer = 0
        Dim d As Integer = 80
        panel1 = New Panel
        panel1.Location = New Point(20, 43)
        panel1.Size = New Point(280, 480)
        ' The group box is only added inside the loop, so with no rows nothing is built and the
        ' form closes after the message.
        If ds.Tables(0).Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                subj = ds.Tables(0).Rows(i).Item(0)
                Descript = ds.Tables(0).Rows(i).Item(1)
                PubOn = ds.Tables(0).Rows(i).Item(2)
                PubBy = ds.Tables(0).Rows(i).Item(3)
                ExpDat = ds.Tables(0).Rows(i).Item(4)
                Me.Controls.Add(grbox)
                grbox.Controls.Add(panel1)
                Dim textbox1 As New TextBox
                textbox1.Name = "Textbox1"
                textbox1.Size = New System.Drawing.Size(200, 80)
                textbox1.Location = New Point(a, b)
                textbox1.Multiline = True
                textbox1.ReadOnly = True
                textbox1.Font = Bold1
                textbox1.ForeColor = System.Drawing.Color.White
                txthidden = New TextBox
                ' This hidden text box only builds the date-plus-uppercase-subject string that is
                ' appended to the link text.
                txthidden.Text = Format(PubOn, "dd-MMM-yyyy") & vbCrLf & subj.ToUpper
                txthidden.Visible = False
                LNK = New LinkLabel()
                LNK.Text = Descript & "..." & vbCrLf & txthidden.Text
                LNK.Size = New System.Drawing.Size(400, 35)
                ' Because b equals 33+80*i here, the else branch gives y=33 for every later row
                ' while the first row uses 35; both are offsets inside the text box the link is
                ' moved into below.
                If i = 0 Then
                    LNK.Location = New Point(0, 35)
                Else
                    LNK.Location = New Point(0, b - (80 * i))
                End If
                ' Parent is set to the form first, then the Add into textbox1 moves the link, so
                ' it ends up inside its own text box.
                LNK.Parent = Me
                AddHandler LNK.LinkClicked, AddressOf lnk_LinkClicked
                ' The subject is cut to its first 30 characters for the box, while the link text
                ' keeps the full subject.
                textbox1.Text = Format(PubOn, "dd-MMM-yyyy") & vbCrLf & Mid(subj.ToUpper, 1, 30)
                textbox1.TextAlign = HorizontalAlignment.Left
                textbox1.Controls.Add(LNK)
                ' Boxes extend 80 pixels per row past the 480-pixel panel, so scrolling exposes
                ' the later ones.
                panel1.AutoScroll = True
                panel1.Controls.Add(textbox1)
                grbox.Visible = True
                grbox.Location = New Point(370, 30)
                grbox.Text = "solrenor_azure News - " & ModuleName
                x = x + dx
                y = y + dy
                a = a + c
                b = b + d
            Next
        Else
            MsgBox("Sorry, No News is found.")
            Me.Close()
        End If
    End Sub

    Private Sub lnk_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim grbx1 As New GroupBox
        Dim Tbx_Show As New TextBox
        Dim tmpSubj As TextBox
        Dim tm2 As TextBox
        Dim lk As LinkLabel
        lk = DirectCast(sender, LinkLabel)
        tmpSubj = New TextBox
        ' LastIndexOf is zero-based and Mid is one-based, so +4 starts just after the appended
        ' dots: for description "Exam" the dots sit at 4 to 6 and Mid begins at position 8,
        ' returning the line break, date and subject.
        tmpSubj.Text = Mid(lk.Text, lk.Text.LastIndexOf("...") + 4, Len(lk.Text))
        ' Mid(...,1,index) keeps exactly the characters before the dots, so the window shows date
        ' and subject first, a blank line, then the description.
        Tbx_Show.Text = tmpSubj.Text & vbCrLf & vbCrLf & Mid(lk.Text, 1, lk.Text.LastIndexOf("..."))
        ' Each click creates a new independent window, and nothing keeps a reference to it.
        Dim Fm As New Form
        Fm.Show()
        Fm.Height = 600
        Fm.Width = 650
        Fm.MaximizeBox = False
        Fm.MinimizeBox = False
        Fm.StartPosition = FormStartPosition.CenterScreen
        grbx1.Size = New Point(650, 600)
        Tbx_Show.Size = New Point(630, 600)
        Tbx_Show.Location = New Point(15, 15)
        Tbx_Show.ScrollBars = ScrollBars.Both

        Tbx_Show.Multiline = True
        grbx1.Controls.Add(Tbx_Show)
        Fm.Controls.Add(grbx1)
    End Sub
End Class
