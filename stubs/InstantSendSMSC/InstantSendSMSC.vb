' Stand-in for the outside SMS gateway assembly InstantSendSMSC: the OTP SMS goes to the outbox.
Namespace Global.InstantSendSMSC
    Public Class InstantSendSMSC
        ''' <summary>2 when the SMS was handed on (written to the outbox), 1 when it was not.</summary>
        Public Function SMSURLTempID_OTP(ByVal MobNo As String, ByVal Msg As String, ByVal TemplateID As String, ByVal SenderID As String,
                                         ByVal OTP As String, ByVal OTPMsg As String, ByVal Mode As String, ByVal InsertedVia As String) As Integer
            Return If(Outbox.Write("sms", {({"To", MobNo}), ({"Template", TemplateID}), ({"Sender", SenderID}), ({"OTP", OTP}),
                                           ({"Mode", Mode}), ({"Via", InsertedVia}), ({"Text", Msg})}), 2, 1)
        End Function
    End Class
End Namespace
