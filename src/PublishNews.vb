' Lets a user publish a news item. On load, it fills the module combo box with distinct module
' names from ModuleT and sets the publisher value. On publish, it inserts one NewsT row with the
' module, subject, text, current time, publisher and expiry date. The news box shows placeholder
' text while empty: the focus handlers swap it in and out, and the publish check treats it as
' empty. The fields sqlCon, da and ds are rebuilt for each database operation.
Imports System
Imports System.Data.SqlClient


Public Class PublishNews
    Dim da As New SqlDataAdapter
    Dim ds As DataSet
    Dim str As String
    Dim PublishBy As String
    Dim i As Integer

    Dim sqlCon As New SqlConnection
    ''' <summary>
    ''' Read from settings once, when the form is constructed; each handler builds a fresh
    ''' SqlConnection from it.
    ''' </summary>
    Dim Conn As String = My.Settings.newsdb

    Private Sub Button21_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button21.Click
        Me.Close()
    End Sub

    Private Sub cmdPublish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPublish.Click
        ' All four inputs must be non-empty, or the mandatory-fields message is shown.
        If cmbModule.Text <> "" And txtSubj.Text <> "" And Date1.Value.ToString <> "" And txtNews.Text <> "" Then
            ' The placeholder counts as empty, because LostFocus writes it into a blank box.
            If txtNews.Text = "" Or txtNews.Text = "Should not exceed 5000 Characters" Then
                MsgBox("Enter your NEWS in the NEWS Box.")
                txtNews.Focus()
            Else
                sqlCon = New SqlConnection
                sqlCon.ConnectionString = Conn
                str = "Insert INTO NewsT(ModuleName,Subjects,Descriptions,PublishedOn,PublishedBy,ExpiryDate) Values(@ModuleName,@Subjects,@Descriptions,@PublishedOn,@PublishedBy,@ExpiryDate)"
                ds = New DataSet()
                ' The INSERT is the adapter's select command, so it runs when Fill executes; its
                ' parameters keep typed text out of the SQL string.
                da = New SqlDataAdapter(str, sqlCon)
                da.SelectCommand.Parameters.AddWithValue("@ModuleName", cmbModule.Text)
                da.SelectCommand.Parameters.AddWithValue("@Subjects", txtSubj.Text)
                da.SelectCommand.Parameters.AddWithValue("@Descriptions", txtNews.Text)
                da.SelectCommand.Parameters.AddWithValue("@PublishedOn", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                da.SelectCommand.Parameters.AddWithValue("@PublishedBy", PublishBy)
                da.SelectCommand.Parameters.AddWithValue("@ExpiryDate", Date1.Value.ToString("yyyy-MM-dd"))
                sqlCon.Open()
                ' Finally closes the connection even if the insert throws; the exception still
                ' propagates and skips the success message.
                Try
                    da.Fill(ds, "NewsT")
                Finally
                    sqlCon.Close()
                End Try
                MsgBox("Successfully submitted")
                ' Only the news text and counter reset; module, subject and expiry stay for the
                ' next item.
                txtNews.Text = ""
                lblCnt.Text = "0"
            End If
        Else
            MsgBox("Please check your module/Subject/Expiry Date/News. All are mandatory fields.")
        End If
    End Sub

    Private Sub txtNews_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNews.GotFocus
        If txtNews.Text = "Should not exceed 5000 Characters" Or txtNews.Text = "" Then
            txtNews.Clear()
            lblCnt.Text = "0"
        End If
    End Sub

    Private Sub txtNews_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtNews.KeyPress
        ' KeyPress fires before the character lands, so +1 counts the pending key: with 4999
        ' characters present, the next key shows 5000 and the warning.
        lblCnt.Text = Len(txtNews.Text) + 1
        If Val(lblCnt.Text) > 4999 Then
            MsgBox("Sorry, you can't exceed 5000 characters.")
        End If
    End Sub

    Private Sub txtNews_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNews.LostFocus
        If txtNews.Text = "" Then
            ' This assignment also raises TextChanged, so the counter labels become visible.
            txtNews.Text = "Should not exceed 5000 Characters"
            lblCnt.Text = "0"
        End If
    End Sub

    Private Sub txtNews_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNews.TextChanged
        lblNEWSCnt.Visible = True
        lblCnt.Visible = True
    End Sub

    Private Sub PublishNews_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ERPHOME.Change_Resolution(Me, True)
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        lblNEWSCnt.Visible = False
        lblCnt.Visible = False
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        str = "Select distinct ModuleName from ModuleT"
        ds = New DataSet()
        da = New SqlDataAdapter(str, sqlCon)
        ' Fill leaves an already-open connection open, so the Close below is needed.
        sqlCon.Open()
        da.Fill(ds, "ModuleT")
        cmbModule.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1
            cmbModule.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next i
        sqlCon.Close()
        ' Publishing uses this value, so it relies on Load having run first.
        PublishBy = "14044"
    End Sub

    Private Sub PublishNews_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub
End Class
