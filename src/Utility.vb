' A menu form whose handlers each open another form through its default instance, or close this
' one. On load it hides the corporate SMS item. It then calls a stored procedure with the user
' name still held in the Login form's text box, and uses the result to decide whether the WhatsApp
' item is shown.
Imports System.Data.SqlClient
Public Class Utility

    Private Sub SendSMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendSMSToolStripMenuItem.Click

    End Sub

    Private Sub SendMAilToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendMAilToolStripMenuItem.Click
        Editor.Show()


    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()

    End Sub

    Private Sub RaiseARequestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaiseARequestToolStripMenuItem.Click
        ' Both this item and SupportRaiseToolStripMenuItem open the same SupportRaise form.
        SupportRaise.Show()
    End Sub

    Private Sub SendReplyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SupportReply.Show()
    End Sub

    Private Sub ViewRequestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewRequestToolStripMenuItem.Click
        SupportViewAndResolve.Show()

    End Sub

    Private Sub UploadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadToolStripMenuItem.Click
        TutorialUpload.Show()
    End Sub

    Private Sub ViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.Click
        TutorialViewAll.Show()
    End Sub

    Private Sub ReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportToolStripMenuItem.Click
        SupportReport.Show()
    End Sub

    Private Sub SupportRaiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportRaiseToolStripMenuItem.Click
        SupportRaise.Show()
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click

    End Sub

    Private Sub CentresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentresToolStripMenuItem.Click
        SendSMSTmp.Show()
    End Sub

    Private Sub CorporateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorporateToolStripMenuItem.Click
        SendSMSCorporate.Show()
    End Sub

    Private Sub Utility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This item is hidden on every load, whatever the query below returns.
        CorporateToolStripMenuItem.Visible = False
        Dim connString As Object = My.Settings.solrenor_azure
        Dim DtGrid As DataTable = New DataTable
        Dim myComm As SqlCommand = New SqlCommand
        ' The connection is never opened here, because SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it again afterwards.
        Dim conn As SqlConnection = New SqlConnection(connString)
        Dim custDa As SqlDataAdapter = New SqlDataAdapter

        ' This replaces the command created a few lines above, so only this one is configured and
        ' disposed.
        myComm = New SqlCommand("nav_login2", conn)

        myComm.CommandType = CommandType.StoredProcedure
        ' The user name is read from the Login form's text box, so that form must still hold the
        ' entered name when this form loads.
        myComm.Parameters.AddWithValue("@user", Login.UsernameTextBox.Text)
        Try

            custDa = New SqlDataAdapter(myComm)
            custDa.Fill(DtGrid)


            ' If no rows come back, or the query throws, the WhatsApp item keeps the visibility
            ' set in the designer.
            If DtGrid.Rows.Count > 0 Then
                ' Only the first column of the first row is checked, and it is a substring match,
                ' so a value like "SMS,WAPP" shows the item.
                If DtGrid.Rows(0)(0).ToString.Contains("WAPP") Then
                    Me.SendWhatsAppToolStripMenuItem.Visible = True
                Else
                    Me.SendWhatsAppToolStripMenuItem.Visible = False
                End If

            End If
        Catch ex As Exception

        Finally

            ' The Finally block runs after success or failure, releasing the connection and the
            ' command either way.
            conn.Close()
            conn.Dispose()
            myComm.Dispose()
        End Try
    End Sub

    Private Sub AdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdminToolStripMenuItem.Click
        ' The Admin item opens the WhatsApp sender regardless of whether the WhatsApp menu item
        ' was shown at load.
        SendWhatsApp.Show()
    End Sub
End Class
