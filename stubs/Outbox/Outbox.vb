' Shared by the messaging stand-ins (SMS, WhatsApp and mail gateways that cannot be had here):
' each message is written as one text file into the outbox folder named by the program's
' "Outbox" app setting (a relative path is taken from the program's own folder).
Imports System.IO
Imports System.Xml.Linq

Friend Module Outbox
    ''' <summary>Writes one message file; False when the file could not be written.</summary>
    Friend Function Write(ByVal channel As String, ByVal fields As String()()) As Boolean
        Try
            Dim folder = "outbox"
            ' Read from the config file itself: under Mono, System.Web.Services (the program's web
            ' service proxy) replaces the configuration system and AppSettings then comes back empty.
            Dim config = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            If File.Exists(config) Then
                Dim setting = XDocument.Load(config).Descendants("add").FirstOrDefault(Function(a) CStr(a.Attribute("key")) = "Outbox")
                If setting IsNot Nothing Then folder = CStr(setting.Attribute("value"))
            End If
            folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder)
            Directory.CreateDirectory(folder)
            Dim name = channel & "-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".txt"
            Using w As New StreamWriter(Path.Combine(folder, name))
                w.WriteLine("Channel: " & channel)
                For Each f In fields
                    w.WriteLine(f(0) & ": " & f(1))
                Next
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
