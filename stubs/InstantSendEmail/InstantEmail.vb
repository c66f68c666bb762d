' Stand-in for the outside mail assembly InstantSendEmail: the mail goes to the outbox.
Imports System.IO

Namespace Global.InstantSendEmail
    Public Class InstantEmail
        Public Sub SendEMailWithoutAttachment(ByVal FromAddress As String, ByVal ToAddresses As String, ByVal Subject As String,
                                              ByVal Body As String, ByVal Cc As String, ByVal Bcc As String)
            If Not Outbox.Write("mail", {({"From", FromAddress}), ({"To", ToAddresses}), ({"Cc", Cc}), ({"Bcc", Bcc}),
                                         ({"Subject", Subject}), ({"Text", Body})}) Then
                Throw New IOException("The mail could not be written to the outbox.")
            End If
        End Sub
    End Class
End Namespace
