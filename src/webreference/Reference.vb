' Wraps a remote SOAP web service in a client class whose five operations each come in a blocking
' form and an event-based asynchronous form. A blocking call passes the operation name and its
' arguments to the base Invoke and returns the first reply value as a string. An asynchronous call
' hands a cached completion callback to InvokeAsync. That callback packs the outcome into an
' operation-specific event-args object and raises the matching Completed event. The endpoint comes
' from application settings, and a localhost check decides whether default credentials are
' switched on, or back off, as the URL changes.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webreference
    
    ''' <summary>
    ''' The binding attribute ties every operation below to the ServiceSoap binding, and
    ''' DebuggerStepThrough makes the debugger step over these members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for constrings, created on the first async call and reused after
        ''' that; the next four fields follow the same pattern for their operations.
        ''' </summary>
        Private constringsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private regnosearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private enosearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private copysidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private assignsidOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials has been assigned through this class, or when the
        ''' starting URL was not local; while it is false, moving Url away from a local service
        ''' switches default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Goes through the shadowing Url setter, but the base URL is still Nothing at this
            ' point, so the local test in that setter returns false and nothing else changes.
            Me.Url = My.MySettings.Default.Sovereign2012_com_solrenor_sovereign_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowing property sets the flag to true, so the next line
                ' must come after it to mark this choice as automatic rather than explicit.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also undo credentials the
        ''' constructor turned on by itself.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: built with a localhost endpoint on port 8080, the flag is false, so
                ' setting a remote host passes all three tests and default credentials go off; had
                ' the caller set UseDefaultCredentials, the flag would be true and the setting
                ' would stay.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is replaced last because the test above needs the old value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here, even of the current value, marks the choice as explicit and stops
        ''' the Url setter from overriding it; a reference typed as the base class reaches the base
        ''' property instead and leaves the flag unchanged.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event fires when the matching async call ends; with no handler attached the outcome
        ''' is dropped.
        ''' </summary>
        Public Event constringsCompleted As constringsCompletedEventHandler
        
        Public Event regnosearchCompleted As regnosearchCompletedEventHandler
        
        Public Event enosearchCompleted As enosearchCompletedEventHandler
        
        Public Event copysidCompleted As copysidCompletedEventHandler
        
        Public Event assignsidCompleted As assignsidCompletedEventHandler
        
        ''' <summary>
        ''' The attribute fixes the SOAP action and a literal, wrapped message shape; Invoke finds
        ''' this method by name to read that shape, sends cn, and returns the reply values, whose
        ''' first element is the string result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/constrings", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function constrings(ByVal cn As String) As String
            Dim results() As Object = Me.Invoke("constrings", New Object() {cn})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as user state.
        ''' </summary>
        Public Overloads Sub constringsAsync(ByVal cn As String)
            Me.constringsAsync(cn, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns without waiting; the cached callback runs when the request ends, and userState
        ''' comes back unchanged in the event args so a caller can match replies to requests or pass
        ''' it to CancelAsync.
        ''' </summary>
        Public Overloads Sub constringsAsync(ByVal cn As String, ByVal userState As Object)
            If (Me.constringsOperationCompleted Is Nothing) Then
                Me.constringsOperationCompleted = AddressOf Me.OnconstringsOperationCompleted
            End If
            Me.InvokeAsync("constrings", New Object() {cn}, Me.constringsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs as the InvokeAsync callback; constringsCompletedEvent is the backing field Visual
        ''' Basic creates for the event, so this test skips all work when no handler is attached.
        ''' </summary>
        Private Sub OnconstringsOperationCompleted(ByVal arg As Object)
            If (Not (Me.constringsCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs typed as Object; its Results
                ' array is handed on as is, and reading Result later decides whether to throw.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent constringsCompleted(Me, New constringsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/regnosearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function regnosearch(ByVal regno As String) As String
            Dim results() As Object = Me.Invoke("regnosearch", New Object() {regno})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub regnosearchAsync(ByVal regno As String)
            Me.regnosearchAsync(regno, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same async pattern as constringsAsync, with its own callback created once.
        ''' </summary>
        Public Overloads Sub regnosearchAsync(ByVal regno As String, ByVal userState As Object)
            If (Me.regnosearchOperationCompleted Is Nothing) Then
                Me.regnosearchOperationCompleted = AddressOf Me.OnregnosearchOperationCompleted
            End If
            Me.InvokeAsync("regnosearch", New Object() {regno}, Me.regnosearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises regnosearchCompleted only when a handler is attached, passing on the error,
        ''' cancel flag and state as they arrived.
        ''' </summary>
        Private Sub OnregnosearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.regnosearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent regnosearchCompleted(Me, New regnosearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/enosearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function enosearch(ByVal eno As String) As String
            Dim results() As Object = Me.Invoke("enosearch", New Object() {eno})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub enosearchAsync(ByVal eno As String)
            Me.enosearchAsync(eno, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same async pattern, with its own callback created once.
        ''' </summary>
        Public Overloads Sub enosearchAsync(ByVal eno As String, ByVal userState As Object)
            If (Me.enosearchOperationCompleted Is Nothing) Then
                Me.enosearchOperationCompleted = AddressOf Me.OnenosearchOperationCompleted
            End If
            Me.InvokeAsync("enosearch", New Object() {eno}, Me.enosearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises enosearchCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnenosearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.enosearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent enosearchCompleted(Me, New enosearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/copysid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function copysid(ByVal sidt As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String) As String
            Dim results() As Object = Me.Invoke("copysid", New Object() {sidt, eapps_found, SIDOLD, regby})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub copysidAsync(ByVal sidt As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String)
            Me.copysidAsync(sidt, eapps_found, SIDOLD, regby, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same async pattern; the argument array keeps the same order as in the blocking copysid.
        ''' </summary>
        Public Overloads Sub copysidAsync(ByVal sidt As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String, ByVal userState As Object)
            If (Me.copysidOperationCompleted Is Nothing) Then
                Me.copysidOperationCompleted = AddressOf Me.OncopysidOperationCompleted
            End If
            Me.InvokeAsync("copysid", New Object() {sidt, eapps_found, SIDOLD, regby}, Me.copysidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises copysidCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OncopysidOperationCompleted(ByVal arg As Object)
            If (Not (Me.copysidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent copysidCompleted(Me, New copysidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/assignsid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function assignsid(ByVal rno As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String) As String
            Dim results() As Object = Me.Invoke("assignsid", New Object() {rno, eapps_found, SIDOLD, regby})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub assignsidAsync(ByVal rno As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String)
            Me.assignsidAsync(rno, eapps_found, SIDOLD, regby, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same async pattern, with its own callback created once.
        ''' </summary>
        Public Overloads Sub assignsidAsync(ByVal rno As String, ByVal eapps_found As Boolean, ByVal SIDOLD As String, ByVal regby As String, ByVal userState As Object)
            If (Me.assignsidOperationCompleted Is Nothing) Then
                Me.assignsidOperationCompleted = AddressOf Me.OnassignsidOperationCompleted
            End If
            Me.InvokeAsync("assignsid", New Object() {rno, eapps_found, SIDOLD, regby}, Me.assignsidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises assignsidCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnassignsidOperationCompleted(ByVal arg As Object)
            If (Not (Me.assignsidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent assignsidCompleted(Me, New assignsidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which picks the pending call by the same userState object that was
        ''' passed when that call started.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local when its host is localhost in any letter case and its port is 1024
        ''' or higher. Example: localhost on port 8080 gives true; localhost with no port uses the
        ''' scheme default of 80 and gives false, as does any other host.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns false before any parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor needs an absolute URI; a relative or malformed string throws
            ' UriFormatException here rather than returning false.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Event data for constringsCompleted; keeps the raw reply array and exposes its first element
    ''' as Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class constringsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create it; the base class keeps the error, the
        ''' cancel flag and the user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping Error if it failed, so the cast below runs
                ' only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as constringsCompletedEventArgs, for regnosearch.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class regnosearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before results is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape, for enosearch.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class enosearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before results is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape, for copysid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class copysidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before results is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape, for assignsid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class assignsidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before results is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for constringsCompleted; sender is the Service instance that raised the
    ''' event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub constringsCompletedEventHandler(ByVal sender As Object, ByVal e As constringsCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for regnosearchCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub regnosearchCompletedEventHandler(ByVal sender As Object, ByVal e As regnosearchCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for enosearchCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub enosearchCompletedEventHandler(ByVal sender As Object, ByVal e As enosearchCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for copysidCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub copysidCompletedEventHandler(ByVal sender As Object, ByVal e As copysidCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for assignsidCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub assignsidCompletedEventHandler(ByVal sender As Object, ByVal e As assignsidCompletedEventArgs)

End Namespace
