' Stand-in for the outside WhatsApp gateway assembly SendWhatsAppDLL: the message goes to the outbox.
Namespace Global.SendWhatsAppDLL
    Public Class SendWhatsApp
        ''' <summary>"1" when the message was handed on (written to the outbox), "0" when it was not.</summary>
        Public Function SendWhatsAppMsg(ByVal TemplateName As String, ByVal Channel As String, ByVal Mobile As String, ByVal Language As String,
                                        ByVal P1 As String, ByVal P2 As String, ByVal P3 As String, ByVal Msg As String) As String
            Return If(Outbox.Write("whatsapp", {({"To", Mobile}), ({"Template", TemplateName}), ({"Sender", Channel}), ({"Language", Language}),
                                                ({"P1", P1}), ({"P2", P2}), ({"P3", P3}), ({"Text", Msg})}), "1", "0")
        End Function
    End Class
End Namespace
