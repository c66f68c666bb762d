Imports System.Data.SqlClient
''' <summary>
''' Lists the support tickets and holds the chosen one for SupportReply, which reads the text boxes
''' and the public fields below. "Send Reply" and "Update" open SupportReply in its two modes.
''' </summary>
Public Class SupportViewAndResolve
    Public Desc, LogID, ModuleName, ProblemType, Effect As String
    Public SendDat As Date
    Dim ds As DataSet

    Dim Conn As String = My.Settings.erp_db

    Private Sub SupportViewAndResolve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ERPHOME.Change_Resolution(Me, True)
        LogID = uname
        ReadTickets()
    End Sub

    ''' <summary>
    ''' Reads the tickets as they stand in SupportT, keeping the chosen one chosen.
    ''' </summary>
    Private Sub ReadTickets()
        Dim chosen = txtTNo.Text
        Dim da As New SqlDataAdapter("Select TicketNo,FromLogid,LogByName,CentreName,DatOfRaise,Module,ProblemType,ProblemEffect,Priority,Status,Descriptions,ReplyMsg from SupportT order by TicketNo desc", Conn)
        ds = New DataSet
        da.Fill(ds, "SupportT")
        dgvTickets.DataSource = ds.Tables("SupportT")
        For Each row As DataGridViewRow In dgvTickets.Rows
            If row.Cells("TicketNo").Value.ToString = chosen Then dgvTickets.CurrentCell = row.Cells(0)
        Next
        dgvTickets_SelectionChanged(dgvTickets, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Copies the chosen ticket into the fields that SupportReply reads.
    ''' </summary>
    Private Sub dgvTickets_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvTickets.SelectionChanged
        If dgvTickets.CurrentRow Is Nothing OrElse dgvTickets.CurrentRow.DataBoundItem Is Nothing Then Exit Sub
        Dim r As DataRow = CType(dgvTickets.CurrentRow.DataBoundItem, DataRowView).Row
        txtTNo.Text = r("TicketNo").ToString
        txtFrom.Text = r("FromLogid").ToString
        txtReplyMsg.Text = r("ReplyMsg").ToString
        Desc = r("Descriptions").ToString
        SendDat = r("DatOfRaise")
        ModuleName = r("Module").ToString
        ProblemType = r("ProblemType").ToString
        Effect = r("ProblemEffect").ToString
    End Sub

    Private Sub cmdReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReply.Click, cmdUpdate.Click
        If txtTNo.Text = "" Then Exit Sub
        ' SupportReply builds on the ticket's text as it stands now, with any reply sent since.
        ReadTickets()
        SupportReply.Close()
        SupportReply.cmdRep.Text = sender.Text
        SupportReply.Show()
    End Sub
End Class
