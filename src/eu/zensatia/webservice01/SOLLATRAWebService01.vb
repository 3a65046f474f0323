' Calls a remote SOAP service over HTTP, with each remote operation offered in two forms. The
' synchronous function passes the operation name and a positional argument array to the base
' class's Invoke, then casts the first result element to the declared return type. The
' asynchronous pair hands the same array to InvokeAsync together with a cached callback. That
' callback turns the framework's completion arguments into a typed event-args object and raises
' the matching Completed event. The constructor loads the endpoint from application settings. The
' shadowed Url and UseDefaultCredentials properties share a flag so that moving away from a
' localhost endpoint drops default credentials, unless the caller chose them explicitly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace eu.zensatia.webservice01
    
    ''' <summary>
    ''' WebServiceBindingAttribute names the SOAP binding whose operations this class calls, and
    ''' DesignerCategoryAttribute("code") keeps designers from opening the class as a component
    ''' surface. Because of DebuggerStepThroughAttribute, the debugger steps over these members
    ''' instead of into them, so breakpoints belong in calling code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SOLLATRAWebService01Soap", [Namespace]:="http://tempuri.org/")>  _
    Public Class SOLLATRAWebService01
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' This field and the eleven like it below each start as Nothing. Each is filled on the
        ''' first asynchronous call of its operation, and the same delegate is then reused by every
        ''' later call of that operation on this instance.
        ''' </summary>
        Private ws_updatesessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_textmatches, created on first use by
        ''' ws_textmatchesAsync.
        ''' </summary>
        Private ws_textmatchesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_makemetaregistration, created on first use by its
        ''' Async overload.
        ''' </summary>
        Private ws_makemetaregistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ws_testOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_setuser, created on first use.
        ''' </summary>
        Private ws_setuserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_getcasetypes, created on first use.
        ''' </summary>
        Private ws_getcasetypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ws_dsptranslationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_getcasedetails, created on first use.
        ''' </summary>
        Private ws_getcasedetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ws_getdocdetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ws_getconfidentialitiesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ws_systemregistry, created on first use.
        ''' </summary>
        Private ws_systemregistryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ws_getregistrationprofileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller, or the constructor for a non-local endpoint, has settled the
        ''' credential choice. While it is False, the Url setter may switch default credentials off
        ''' again when the endpoint moves away from localhost.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is assigned, because the property stores
            ' its value in the base class.
            MyBase.New
            ' This assignment goes through the shadowed Url setter below, not directly to the base
            ' property, so the credential check runs once here as well.
            Me.Url = Global.OutlookAddIn.My.MySettings.Default.OutlookAddIn_eu_zensatia_webservice01_SOLLATRAWebService01
            ' A settings URL with host localhost and a port of 1024 or higher turns on the current
            ' Windows credentials automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed property also sets the flag to True, which is why the next
                ' line must come after this one.
                Me.UseDefaultCredentials = true
                ' Resetting the flag marks the credentials as chosen automatically rather than by
                ' a caller, so a later Url change may undo them.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set to True, so later Url changes never
                ' touch UseDefaultCredentials unless the caller sets it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property rather than overriding it, so this logic runs only when
        ''' the object is used through this class type. Code that holds a reference to the base
        ''' class type reaches the base property directly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The base class keeps the only stored copy of the URL, so this getter adds no
                ' state of its own.
                Return MyBase.Url
            End Get
            Set
                ' Credentials are dropped only when three conditions all hold: the old URL is
                ' local, the credentials were switched on automatically, and the new URL is not
                ' local. For example, moving from host localhost on port 8080 to a remote host
                ' turns them off, while moving between two localhost ports leaves them as they
                ' are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the flag stays False, leaving the
                    ' choice still automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored after the check because the check must compare against the
                ' old value still held in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows this base property so that every caller assignment is recorded as an explicit
        ''' choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value goes to the base class, which is where it takes effect when requests
                ' are sent.
                MyBase.UseDefaultCredentials = value
                ' Once this flag is True, the Url setter no longer changes credentials, whatever
                ' endpoint is assigned later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ws_updatesessionCompleted As ws_updatesessionCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_textmatchesCompleted As ws_textmatchesCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_makemetaregistrationCompleted As ws_makemetaregistrationCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_testCompleted As ws_testCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_setuserCompleted As ws_setuserCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_getcasetypesCompleted As ws_getcasetypesCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_dsptranslationCompleted As ws_dsptranslationCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_getcasedetailsCompleted As ws_getcasedetailsCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_getdocdetailsCompleted As ws_getdocdetailsCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_getconfidentialitiesCompleted As ws_getconfidentialitiesCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_systemregistryCompleted As ws_systemregistryCompletedEventHandler
        
        '''<remarks/>
        Public Event ws_getregistrationprofileCompleted As ws_getregistrationprofileCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_updatesession", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_updatesession() As String
            ' The operation takes no parameters, so an empty array (upper bound -1) is passed.
            ' Invoke finds the message layout from this method's attribute by reflection, so the
            ' string must match the method name. A SOAP fault or transport error comes back as an
            ' exception from Invoke.
            Dim results() As Object = Me.Invoke("ws_updatesession", New Object(-1) {})
            ' Element 0 of the results array holds the return value. CType to String assumes the
            ' response deserialized into that type.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_updatesessionAsync()
            ' Forwards with Nothing as userState, so this call cannot be told apart from others
            ' started the same way when cancelling or handling completion.
            Me.ws_updatesessionAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_updatesessionAsync(ByVal userState As Object)
            ' Creates the delegate only on the first call and reuses it afterwards, which avoids a
            ' new allocation for every request.
            If (Me.ws_updatesessionOperationCompleted Is Nothing) Then
                Me.ws_updatesessionOperationCompleted = AddressOf Me.Onws_updatesessionOperationCompleted
            End If
            ' InvokeAsync returns at once. The delegate is called when the response arrives,
            ' posted through the synchronization context that was current when the call started.
            ' The userState is handed back unchanged in the event arguments.
            Me.InvokeAsync("ws_updatesession", New Object(-1) {}, Me.ws_updatesessionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous ws_updatesession finishes, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub Onws_updatesessionOperationCompleted(ByVal arg As Object)
            ' Tests the event's implicit backing field, which is Nothing while no handler is
            ' attached; in that case the result and any error are not reported anywhere.
            If (Not (Me.ws_updatesessionCompletedEvent) Is Nothing) Then
                ' The framework passes InvokeCompletedEventArgs as a plain Object, so a cast is
                ' needed to read its Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies all four values into the operation-specific args type so that handlers
                ' get a typed result instead of the raw object array.
                RaiseEvent ws_updatesessionCompleted(Me, New ws_updatesessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_textmatches", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_textmatches(ByVal ws_token As String) As ws_textmatches()
            ' The token is the only argument. Its position in the array must match the single
            ' parameter of this method.
            Dim results() As Object = Me.Invoke("ws_textmatches", New Object() {ws_token})
            ' The response is cast to an array of the matching ws_textmatches type.
            Return CType(results(0),ws_textmatches())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_textmatchesAsync(ByVal ws_token As String)
            ' Forwards with Nothing as userState.
            Me.ws_textmatchesAsync(ws_token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_textmatchesAsync(ByVal ws_token As String, ByVal userState As Object)
            If (Me.ws_textmatchesOperationCompleted Is Nothing) Then
                Me.ws_textmatchesOperationCompleted = AddressOf Me.Onws_textmatchesOperationCompleted
            End If
            ' Passes the same single-element argument array as the synchronous form, plus the
            ' cached callback and the caller's state.
            Me.InvokeAsync("ws_textmatches", New Object() {ws_token}, Me.ws_textmatchesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_textmatchesCompleted only when a handler is attached, carrying the array
        ''' result, the error, the cancel flag and the caller's state.
        ''' </summary>
        Private Sub Onws_textmatchesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_textmatchesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_textmatchesCompleted(Me, New ws_textmatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_makemetaregistration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_makemetaregistration(ByVal ws_token As String, ByVal ws_type As Integer, ByVal ws_version As String, ByVal ws_action As Integer, ByVal ws_objectid As String, ByVal ws_veldarray() As ws_metareg_fields_content, ByVal ws_kenmerkarray() As ws_metareg_elements_content, ByVal ws_documentarray() As ws_metareg_documents_content, ByVal ws_docclasses As ws_metareg_docclasses, ByVal ws_userid As String) As String
            ' The ten values must appear in the same order as this method's parameters. Invoke
            ' serializes the array by position against that list, so reordering either one without
            ' the other sends values under the wrong element names.
            Dim results() As Object = Me.Invoke("ws_makemetaregistration", New Object() {ws_token, ws_type, ws_version, ws_action, ws_objectid, ws_veldarray, ws_kenmerkarray, ws_documentarray, ws_docclasses, ws_userid})
            ' Returns the service's reply as a String, and no further interpretation happens here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_makemetaregistrationAsync(ByVal ws_token As String, ByVal ws_type As Integer, ByVal ws_version As String, ByVal ws_action As Integer, ByVal ws_objectid As String, ByVal ws_veldarray() As ws_metareg_fields_content, ByVal ws_kenmerkarray() As ws_metareg_elements_content, ByVal ws_documentarray() As ws_metareg_documents_content, ByVal ws_docclasses As ws_metareg_docclasses, ByVal ws_userid As String)
            ' Forwards all ten arguments unchanged and adds Nothing as userState.
            Me.ws_makemetaregistrationAsync(ws_token, ws_type, ws_version, ws_action, ws_objectid, ws_veldarray, ws_kenmerkarray, ws_documentarray, ws_docclasses, ws_userid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_makemetaregistrationAsync(ByVal ws_token As String, ByVal ws_type As Integer, ByVal ws_version As String, ByVal ws_action As Integer, ByVal ws_objectid As String, ByVal ws_veldarray() As ws_metareg_fields_content, ByVal ws_kenmerkarray() As ws_metareg_elements_content, ByVal ws_documentarray() As ws_metareg_documents_content, ByVal ws_docclasses As ws_metareg_docclasses, ByVal ws_userid As String, ByVal userState As Object)
            If (Me.ws_makemetaregistrationOperationCompleted Is Nothing) Then
                Me.ws_makemetaregistrationOperationCompleted = AddressOf Me.Onws_makemetaregistrationOperationCompleted
            End If
            ' Builds the same positional array as the synchronous form. Any change to the
            ' parameter list has to be made in both places and in the overload above.
            Me.InvokeAsync("ws_makemetaregistration", New Object() {ws_token, ws_type, ws_version, ws_action, ws_objectid, ws_veldarray, ws_kenmerkarray, ws_documentarray, ws_docclasses, ws_userid}, Me.ws_makemetaregistrationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_makemetaregistrationCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_makemetaregistrationOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_makemetaregistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_makemetaregistrationCompleted(Me, New ws_makemetaregistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_test", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_test(ByVal ws_token As String, ByVal ws_par1 As String) As Object
            ' The return type is Object, so the value from the response is passed on without
            ' conversion, and callers must test its type themselves.
            Dim results() As Object = Me.Invoke("ws_test", New Object() {ws_token, ws_par1})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_testAsync(ByVal ws_token As String, ByVal ws_par1 As String)
            ' Forwards with Nothing as userState.
            Me.ws_testAsync(ws_token, ws_par1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_testAsync(ByVal ws_token As String, ByVal ws_par1 As String, ByVal userState As Object)
            If (Me.ws_testOperationCompleted Is Nothing) Then
                Me.ws_testOperationCompleted = AddressOf Me.Onws_testOperationCompleted
            End If
            ' Starts ws_test in the background with the token and one text argument.
            Me.InvokeAsync("ws_test", New Object() {ws_token, ws_par1}, Me.ws_testOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_testCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_testOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_testCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_testCompleted(Me, New ws_testCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_setuser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_setuser(ByVal ws_token As String, ByVal ws_username As String) As Object
            ' Sends the token and user name and returns the reply as an untyped Object.
            Dim results() As Object = Me.Invoke("ws_setuser", New Object() {ws_token, ws_username})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_setuserAsync(ByVal ws_token As String, ByVal ws_username As String)
            ' Forwards with Nothing as userState.
            Me.ws_setuserAsync(ws_token, ws_username, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_setuserAsync(ByVal ws_token As String, ByVal ws_username As String, ByVal userState As Object)
            If (Me.ws_setuserOperationCompleted Is Nothing) Then
                Me.ws_setuserOperationCompleted = AddressOf Me.Onws_setuserOperationCompleted
            End If
            ' Starts ws_setuser in the background, and completion is reported through
            ' ws_setuserCompleted.
            Me.InvokeAsync("ws_setuser", New Object() {ws_token, ws_username}, Me.ws_setuserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_setuserCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_setuserOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_setuserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_setuserCompleted(Me, New ws_setuserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_getcasetypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_getcasetypes(ByVal ws_token As String, ByVal documenttypes As Integer, ByVal status As Integer) As ws_casetypes()
            ' The two Integer arguments are boxed into the Object array and serialized by position
            ' after the token.
            Dim results() As Object = Me.Invoke("ws_getcasetypes", New Object() {ws_token, documenttypes, status})
            ' The result is cast to an array of ws_casetypes.
            Return CType(results(0),ws_casetypes())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_getcasetypesAsync(ByVal ws_token As String, ByVal documenttypes As Integer, ByVal status As Integer)
            ' Forwards with Nothing as userState.
            Me.ws_getcasetypesAsync(ws_token, documenttypes, status, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_getcasetypesAsync(ByVal ws_token As String, ByVal documenttypes As Integer, ByVal status As Integer, ByVal userState As Object)
            If (Me.ws_getcasetypesOperationCompleted Is Nothing) Then
                Me.ws_getcasetypesOperationCompleted = AddressOf Me.Onws_getcasetypesOperationCompleted
            End If
            ' Uses the same three-element argument order as the synchronous call.
            Me.InvokeAsync("ws_getcasetypes", New Object() {ws_token, documenttypes, status}, Me.ws_getcasetypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_getcasetypesCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_getcasetypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_getcasetypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_getcasetypesCompleted(Me, New ws_getcasetypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_dsptranslation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_dsptranslation(ByVal ws_token As String, ByVal param1 As Object, ByVal opdrachtcode As Integer, ByVal param2 As Integer, ByVal appl_code As Integer) As String
            ' param1 is typed Object, so whatever the caller passes is handed to the serializer as
            ' it is. The three Integer values follow it in the order of this method's parameters.
            Dim results() As Object = Me.Invoke("ws_dsptranslation", New Object() {ws_token, param1, opdrachtcode, param2, appl_code})
            ' Returns the reply as a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_dsptranslationAsync(ByVal ws_token As String, ByVal param1 As Object, ByVal opdrachtcode As Integer, ByVal param2 As Integer, ByVal appl_code As Integer)
            ' Forwards with Nothing as userState.
            Me.ws_dsptranslationAsync(ws_token, param1, opdrachtcode, param2, appl_code, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_dsptranslationAsync(ByVal ws_token As String, ByVal param1 As Object, ByVal opdrachtcode As Integer, ByVal param2 As Integer, ByVal appl_code As Integer, ByVal userState As Object)
            If (Me.ws_dsptranslationOperationCompleted Is Nothing) Then
                Me.ws_dsptranslationOperationCompleted = AddressOf Me.Onws_dsptranslationOperationCompleted
            End If
            ' Starts ws_dsptranslation in the background with the same five positional arguments.
            Me.InvokeAsync("ws_dsptranslation", New Object() {ws_token, param1, opdrachtcode, param2, appl_code}, Me.ws_dsptranslationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_dsptranslationCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_dsptranslationOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_dsptranslationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_dsptranslationCompleted(Me, New ws_dsptranslationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_getcasedetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_getcasedetails(ByVal ws_token As String, ByVal zaakid As String, ByVal documenten As Integer, ByVal wsuserid As String) As ws_caseobject
            ' Sends the token, an identifier string, an Integer option and a user identifier, in
            ' that order.
            Dim results() As Object = Me.Invoke("ws_getcasedetails", New Object() {ws_token, zaakid, documenten, wsuserid})
            ' Casts the single result to a ws_caseobject.
            Return CType(results(0),ws_caseobject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_getcasedetailsAsync(ByVal ws_token As String, ByVal zaakid As String, ByVal documenten As Integer, ByVal wsuserid As String)
            ' Forwards with Nothing as userState.
            Me.ws_getcasedetailsAsync(ws_token, zaakid, documenten, wsuserid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_getcasedetailsAsync(ByVal ws_token As String, ByVal zaakid As String, ByVal documenten As Integer, ByVal wsuserid As String, ByVal userState As Object)
            If (Me.ws_getcasedetailsOperationCompleted Is Nothing) Then
                Me.ws_getcasedetailsOperationCompleted = AddressOf Me.Onws_getcasedetailsOperationCompleted
            End If
            ' Starts ws_getcasedetails in the background with the same four positional arguments.
            Me.InvokeAsync("ws_getcasedetails", New Object() {ws_token, zaakid, documenten, wsuserid}, Me.ws_getcasedetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_getcasedetailsCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_getcasedetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_getcasedetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_getcasedetailsCompleted(Me, New ws_getcasedetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_getdocdetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_getdocdetails(ByVal ws_token As String, ByVal docid As String, ByVal wsuserid As String) As ws_documentobject
            ' Sends the token, document identifier and user identifier, in that order.
            Dim results() As Object = Me.Invoke("ws_getdocdetails", New Object() {ws_token, docid, wsuserid})
            ' Casts the single result to a ws_documentobject.
            Return CType(results(0),ws_documentobject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_getdocdetailsAsync(ByVal ws_token As String, ByVal docid As String, ByVal wsuserid As String)
            ' Forwards with Nothing as userState.
            Me.ws_getdocdetailsAsync(ws_token, docid, wsuserid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_getdocdetailsAsync(ByVal ws_token As String, ByVal docid As String, ByVal wsuserid As String, ByVal userState As Object)
            If (Me.ws_getdocdetailsOperationCompleted Is Nothing) Then
                Me.ws_getdocdetailsOperationCompleted = AddressOf Me.Onws_getdocdetailsOperationCompleted
            End If
            ' Starts ws_getdocdetails in the background with the same three arguments.
            Me.InvokeAsync("ws_getdocdetails", New Object() {ws_token, docid, wsuserid}, Me.ws_getdocdetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_getdocdetailsCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_getdocdetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_getdocdetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_getdocdetailsCompleted(Me, New ws_getdocdetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_getconfidentialities", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_getconfidentialities(ByVal ws_token As String) As ws_confidentiality()
            ' Sends only the token and expects an array in return.
            Dim results() As Object = Me.Invoke("ws_getconfidentialities", New Object() {ws_token})
            ' Casts the result to an array of ws_confidentiality.
            Return CType(results(0),ws_confidentiality())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_getconfidentialitiesAsync(ByVal ws_token As String)
            ' Forwards with Nothing as userState.
            Me.ws_getconfidentialitiesAsync(ws_token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_getconfidentialitiesAsync(ByVal ws_token As String, ByVal userState As Object)
            If (Me.ws_getconfidentialitiesOperationCompleted Is Nothing) Then
                Me.ws_getconfidentialitiesOperationCompleted = AddressOf Me.Onws_getconfidentialitiesOperationCompleted
            End If
            ' Starts ws_getconfidentialities in the background.
            Me.InvokeAsync("ws_getconfidentialities", New Object() {ws_token}, Me.ws_getconfidentialitiesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_getconfidentialitiesCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_getconfidentialitiesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_getconfidentialitiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_getconfidentialitiesCompleted(Me, New ws_getconfidentialitiesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_systemregistry", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_systemregistry(ByVal ws_token As String) As ws_systemregistry()
            ' Sends only the token. The return type shares its name with this method, so the cast
            ' on the next line refers to the array type, not to the function.
            Dim results() As Object = Me.Invoke("ws_systemregistry", New Object() {ws_token})
            ' Casts the result to an array of the ws_systemregistry type.
            Return CType(results(0),ws_systemregistry())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_systemregistryAsync(ByVal ws_token As String)
            ' Forwards with Nothing as userState.
            Me.ws_systemregistryAsync(ws_token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_systemregistryAsync(ByVal ws_token As String, ByVal userState As Object)
            If (Me.ws_systemregistryOperationCompleted Is Nothing) Then
                Me.ws_systemregistryOperationCompleted = AddressOf Me.Onws_systemregistryOperationCompleted
            End If
            ' Starts ws_systemregistry in the background.
            Me.InvokeAsync("ws_systemregistry", New Object() {ws_token}, Me.ws_systemregistryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_systemregistryCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_systemregistryOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_systemregistryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_systemregistryCompleted(Me, New ws_systemregistryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ws_getregistrationprofile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ws_getregistrationprofile(ByVal ws_token As String, ByVal profid As String) As ws_registrationprofile
            ' Sends the token and a profile identifier, in that order.
            Dim results() As Object = Me.Invoke("ws_getregistrationprofile", New Object() {ws_token, profid})
            ' Casts the single result to a ws_registrationprofile.
            Return CType(results(0),ws_registrationprofile)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ws_getregistrationprofileAsync(ByVal ws_token As String, ByVal profid As String)
            ' Forwards with Nothing as userState.
            Me.ws_getregistrationprofileAsync(ws_token, profid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ws_getregistrationprofileAsync(ByVal ws_token As String, ByVal profid As String, ByVal userState As Object)
            If (Me.ws_getregistrationprofileOperationCompleted Is Nothing) Then
                Me.ws_getregistrationprofileOperationCompleted = AddressOf Me.Onws_getregistrationprofileOperationCompleted
            End If
            ' Starts ws_getregistrationprofile in the background.
            Me.InvokeAsync("ws_getregistrationprofile", New Object() {ws_token, profid}, Me.ws_getregistrationprofileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ws_getregistrationprofileCompleted only when a handler is attached.
        ''' </summary>
        Private Sub Onws_getregistrationprofileOperationCompleted(ByVal arg As Object)
            If (Not (Me.ws_getregistrationprofileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ws_getregistrationprofileCompleted(Me, New ws_getregistrationprofileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels a pending asynchronous call started with this same userState. Its Completed
            ' event then reports Cancelled as True. Calls started through the overloads without
            ' userState all share Nothing as their state.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a local development server, and both the constructor and
        ''' the Url setter rely on the answer.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance itself, returns False before any parsing
            ' happens.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri accepts only an absolute URI and throws UriFormatException otherwise, and
            ' that exception reaches the constructor or the Url setter that called this method.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other host or port returns False, and the credential settings are then left
            ' alone.
            Return false
        End Function
    End Class
    
End Namespace
