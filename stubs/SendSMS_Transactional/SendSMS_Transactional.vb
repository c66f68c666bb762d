' Stand-in for the outside SMS gateway assembly SendSMS_Transactional: the SMS goes to the outbox.
Namespace Global.SendSMS_Transactional
    Public Class SendSMS_Transactional
        ''' <summary>2 when the SMS was handed on (written to the outbox), 1 when it was not.</summary>
        Public Function SMSURL_VALDERIX_TempID(ByVal MobNo As String, ByVal Msg As String, ByVal TemplateID As String, ByVal Sender As String) As Integer
            Return If(Outbox.Write("sms", {({"To", MobNo}), ({"Template", TemplateID}), ({"Sender", Sender}), ({"Text", Msg})}), 2, 1)
        End Function
    End Class
End Namespace
