' Wraps seven SOAP operations of one remote lookup service in a client class, with a handler
' delegate and a completed-event argument class for each operation. Blocking and End members pass
' the operation name and an argument array to Invoke or EndInvoke of SoapHttpClientProtocol and
' cast element 0 of the returned array to String. Event-based calls take one path: the Async
' method caches a SendOrPostCallback in a per-operation field, the base class calls it when the
' call finishes, and the private On...OperationCompleted method wraps the outcome in the matching
' event-argument class and raises the event. The shadowing Url and UseDefaultCredentials
' properties share one flag that decides whether default credentials are dropped when the endpoint
' moves off the local host.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.calvidor.hal1
    
    ''' <summary>
    ''' SOAP client proxy for the lookup service. Each operation is offered three ways: a blocking
    ''' call, a Begin/End pair, and an Async method that raises a Completed event. All of them send
    ''' one XML string, apart from TALVEVAN_GetWorkerInfo, and return XML text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TALVEVANLookupSoap", [Namespace]:="http://localhost/TALVEVANValidate")>  _
    Public Class TALVEVANLookup
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the event-based GetDocTypes call. It stays Nothing until the
        ''' first TALVEVAN_GetDocTypesAsync call builds it, and that delegate is reused by every
        ''' later call on this instance. The six fields below follow the same pattern for their own
        ''' operations.
        ''' </summary>
        Private TALVEVAN_GetDocTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetEmployerDocTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetCaseDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetMultiDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetEmployerDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetWorkerInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TALVEVAN_GetWorkerInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether the credential setting counts as chosen. The Url setter turns default
        ''' credentials off only while this is False, so a value written through
        ''' UseDefaultCredentials is not overridden by a later Url change.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Me.Url resolves to the shadowing property, so its setter runs here. MyBase.Url is
            ' still unset, so the setter's first check returns False and only the address is
            ' stored. This default address gives no port, so Uri reports the HTTP default 80,
            ' which is below 1024, and the If below takes the Else branch.
            Me.Url = "http://localhost/TALVEVANValidate/TALVEVANLookup.asmx"
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowing UseDefaultCredentials setter also sets the flag to
                ' True, so the next line must come after it to put the flag back to False.
                ' Swapping the two lines would leave the flag True, and the Url setter would then
                ' never clear these credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as an explicit choice, so later Url changes leave
                ' UseDefaultCredentials as the base class holds it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than Overrides, so the credential handling runs only when the Url is set
        ''' through a TALVEVANLookup reference. Setting it through a SoapHttpClientProtocol
        ''' reference goes straight to the base property.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url is read before the assignment below, so the old address is compared
                ' with the new one. Example: the old address is on the local host at port 8080,
                ' the flag is False, and the new address is on another host. All three tests hold,
                ' and default credentials are switched off. When the first two tests hold, a
                ' malformed or relative new value makes the Uri constructor throw
                ' UriFormatException before MyBase.Url is assigned.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written through MyBase so that the shadowing setter does not mark the choice
                    ' as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Every assignment through a TALVEVANLookup reference also marks the credential choice as
        ''' explicit. A value set here is therefore kept when the Url later moves away from the
        ''' local host.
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
        ''' Each Completed event is raised from its matching On...OperationCompleted method after an
        ''' Async call finishes. Calls made through the blocking or Begin/End members never raise
        ''' these events.
        ''' </summary>
        Public Event TALVEVAN_GetDocTypesCompleted As TALVEVAN_GetDocTypesCompletedEventHandler
        
        Public Event TALVEVAN_GetEmployerDocTypesCompleted As TALVEVAN_GetEmployerDocTypesCompletedEventHandler
        
        Public Event TALVEVAN_GetCaseDataCompleted As TALVEVAN_GetCaseDataCompletedEventHandler
        
        Public Event TALVEVAN_GetMultiDataCompleted As TALVEVAN_GetMultiDataCompletedEventHandler
        
        Public Event TALVEVAN_GetEmployerDataCompleted As TALVEVAN_GetEmployerDataCompletedEventHandler
        
        Public Event TALVEVAN_GetWorkerInfoCompleted As TALVEVAN_GetWorkerInfoCompletedEventHandler
        
        Public Event TALVEVAN_GetWorkerInformationCompleted As TALVEVAN_GetWorkerInformationCompletedEventHandler
        
        ''' <summary>
        ''' The attribute sets the SOAPAction and the request and response namespaces. The Wrapped,
        ''' Literal style puts strParmXML inside one wrapper element named after the operation, so
        ''' the XML travels as escaped element text, not as child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetDocTypes", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetDocTypes(ByVal strParmXML As String) As String
            ' Invoke finds this method's SOAP settings by name, serializes the array in parameter
            ' order and blocks until the response arrives. A SOAP fault surfaces as SoapException.
            ' Index 0 of the returned array holds the return value, and CType leaves a Nothing
            ' result as Nothing.
            Dim results() As Object = Me.Invoke("TALVEVAN_GetDocTypes", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Pair every Begin call with EndTALVEVAN_GetDocTypes. The End call returns the result and
        ''' rethrows any error from the call.
        ''' </summary>
        Public Function BeginTALVEVAN_GetDocTypes(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetDocTypes", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' asyncResult must be the value returned by BeginTALVEVAN_GetDocTypes on this instance.
        ''' EndInvoke waits if the call is still running.
        ''' </summary>
        Public Function EndTALVEVAN_GetDocTypes(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the Completed handler sees UserState as Nothing and this
        ''' call cannot be picked out by a distinct key.
        ''' </summary>
        Public Overloads Sub TALVEVAN_GetDocTypesAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetDocTypesAsync(strParmXML, Nothing)
        End Sub
        
        Public Overloads Sub TALVEVAN_GetDocTypesAsync(ByVal strParmXML As String, ByVal userState As Object)
            ' The delegate is built once per instance and then reused. The check takes no lock, so
            ' two threads starting the first call together may each build one, and both delegates
            ' point at the same method.
            If (Me.TALVEVAN_GetDocTypesOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetDocTypesOperationCompleted = AddressOf Me.OnTALVEVAN_GetDocTypesOperationCompleted
            End If
            ' Completion is reported through OnTALVEVAN_GetDocTypesOperationCompleted. That
            ' callback is posted to the synchronization context captured when this call starts, so
            ' handlers run on that context, such as a UI thread.
            Me.InvokeAsync("TALVEVAN_GetDocTypes", New Object() {strParmXML}, Me.TALVEVAN_GetDocTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetDocTypesOperationCompleted(ByVal arg As Object)
            ' TALVEVAN_GetDocTypesCompletedEvent is the hidden field Visual Basic creates for the
            ' event, and it is Nothing while no handler is attached. In that case the result,
            ' including any error from the call, is discarded without notice.
            If (Not (Me.TALVEVAN_GetDocTypesCompletedEvent) Is Nothing) Then
                ' The cast expects the InvokeCompletedEventArgs that the base class passes to this
                ' callback. Results, Error, Cancelled and UserState are copied without reading
                ' Results, so a failed call does not throw at this point.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TALVEVAN_GetDocTypesCompleted(Me, New TALVEVAN_GetDocTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetEmployerDocTypes", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetEmployerDocTypes(ByVal strParmXML As String) As String
            ' Follows the same path as TALVEVAN_GetDocTypes. The string passed to Invoke must
            ' match this method's own name so that the base class finds the attribute above.
            Dim results() As Object = Me.Invoke("TALVEVAN_GetEmployerDocTypes", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTALVEVAN_GetEmployerDocTypes(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetEmployerDocTypes", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        Public Function EndTALVEVAN_GetEmployerDocTypes(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TALVEVAN_GetEmployerDocTypesAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetEmployerDocTypesAsync(strParmXML, Nothing)
        End Sub
        
        Public Overloads Sub TALVEVAN_GetEmployerDocTypesAsync(ByVal strParmXML As String, ByVal userState As Object)
            If (Me.TALVEVAN_GetEmployerDocTypesOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetEmployerDocTypesOperationCompleted = AddressOf Me.OnTALVEVAN_GetEmployerDocTypesOperationCompleted
            End If
            ' The cached delegate is handed to the base class, which calls it once this call
            ' completes, fails or is cancelled.
            Me.InvokeAsync("TALVEVAN_GetEmployerDocTypes", New Object() {strParmXML}, Me.TALVEVAN_GetEmployerDocTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetEmployerDocTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.TALVEVAN_GetEmployerDocTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TALVEVAN_GetEmployerDocTypesCompleted(Me, New TALVEVAN_GetEmployerDocTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetCaseData", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetCaseData(ByVal strParmXML As String) As String
            Dim results() As Object = Me.Invoke("TALVEVAN_GetCaseData", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' callback runs on a worker thread, not on the caller's synchronization context, so UI
        ''' code inside it must marshal back itself. The event-based Async method below is the form
        ''' that posts to the captured context.
        ''' </summary>
        Public Function BeginTALVEVAN_GetCaseData(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetCaseData", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The value returned here is the same string that the blocking TALVEVAN_GetCaseData would
        ''' have returned for this request.
        ''' </summary>
        Public Function EndTALVEVAN_GetCaseData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TALVEVAN_GetCaseDataAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetCaseDataAsync(strParmXML, Nothing)
        End Sub
        
        Public Overloads Sub TALVEVAN_GetCaseDataAsync(ByVal strParmXML As String, ByVal userState As Object)
            If (Me.TALVEVAN_GetCaseDataOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetCaseDataOperationCompleted = AddressOf Me.OnTALVEVAN_GetCaseDataOperationCompleted
            End If
            Me.InvokeAsync("TALVEVAN_GetCaseData", New Object() {strParmXML}, Me.TALVEVAN_GetCaseDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetCaseDataOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completed GetCaseData call produces no visible effect
            ' at all.
            If (Not (Me.TALVEVAN_GetCaseDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TALVEVAN_GetCaseDataCompleted(Me, New TALVEVAN_GetCaseDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetMultiData", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetMultiData(ByVal strParmXML As String) As String
            Dim results() As Object = Me.Invoke("TALVEVAN_GetMultiData", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTALVEVAN_GetMultiData(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetMultiData", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        Public Function EndTALVEVAN_GetMultiData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TALVEVAN_GetMultiDataAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetMultiDataAsync(strParmXML, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back as UserState in TALVEVAN_GetMultiDataCompletedEventArgs and is the
        ''' key that CancelAsync matches. A distinct object for each outstanding call lets one
        ''' handler tell the results apart.
        ''' </summary>
        Public Overloads Sub TALVEVAN_GetMultiDataAsync(ByVal strParmXML As String, ByVal userState As Object)
            If (Me.TALVEVAN_GetMultiDataOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetMultiDataOperationCompleted = AddressOf Me.OnTALVEVAN_GetMultiDataOperationCompleted
            End If
            Me.InvokeAsync("TALVEVAN_GetMultiData", New Object() {strParmXML}, Me.TALVEVAN_GetMultiDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetMultiDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.TALVEVAN_GetMultiDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only the reference to the Results array is handed on. The handler reads the
                ' string through Result, which checks the call's outcome first.
                RaiseEvent TALVEVAN_GetMultiDataCompleted(Me, New TALVEVAN_GetMultiDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetEmployerData", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetEmployerData(ByVal strParmXML As String) As String
            ' Only the operation name and SOAPAction differ from the other single-string
            ' operations. The request and reply shapes are the same.
            Dim results() As Object = Me.Invoke("TALVEVAN_GetEmployerData", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTALVEVAN_GetEmployerData(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetEmployerData", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        Public Function EndTALVEVAN_GetEmployerData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TALVEVAN_GetEmployerDataAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetEmployerDataAsync(strParmXML, Nothing)
        End Sub
        
        Public Overloads Sub TALVEVAN_GetEmployerDataAsync(ByVal strParmXML As String, ByVal userState As Object)
            ' Shares the lazy-caching rule of the other Async methods, which keeps one delegate
            ' per operation per instance.
            If (Me.TALVEVAN_GetEmployerDataOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetEmployerDataOperationCompleted = AddressOf Me.OnTALVEVAN_GetEmployerDataOperationCompleted
            End If
            Me.InvokeAsync("TALVEVAN_GetEmployerData", New Object() {strParmXML}, Me.TALVEVAN_GetEmployerDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetEmployerDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.TALVEVAN_GetEmployerDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TALVEVAN_GetEmployerDataCompleted(Me, New TALVEVAN_GetEmployerDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetWorkerInfo", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetWorkerInfo() As String
            ' New Object(-1) {} is a zero-length array, because -1 is its upper bound. The request
            ' therefore carries an empty wrapper element and no parameter.
            Dim results() As Object = Me.Invoke("TALVEVAN_GetWorkerInfo", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTALVEVAN_GetWorkerInfo(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetWorkerInfo", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndTALVEVAN_GetWorkerInfo(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This is the only parameterless Async overload. It forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub TALVEVAN_GetWorkerInfoAsync()
            Me.TALVEVAN_GetWorkerInfoAsync(Nothing)
        End Sub
        
        Public Overloads Sub TALVEVAN_GetWorkerInfoAsync(ByVal userState As Object)
            If (Me.TALVEVAN_GetWorkerInfoOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetWorkerInfoOperationCompleted = AddressOf Me.OnTALVEVAN_GetWorkerInfoOperationCompleted
            End If
            Me.InvokeAsync("TALVEVAN_GetWorkerInfo", New Object(-1) {}, Me.TALVEVAN_GetWorkerInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises TALVEVAN_GetWorkerInfoCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnTALVEVAN_GetWorkerInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.TALVEVAN_GetWorkerInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is the object passed to TALVEVAN_GetWorkerInfoAsync, or Nothing when
                ' the call came from the parameterless overload.
                RaiseEvent TALVEVAN_GetWorkerInfoCompleted(Me, New TALVEVAN_GetWorkerInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://localhost/TALVEVANValidate/TALVEVAN_GetWorkerInformation", RequestNamespace:="http://localhost/TALVEVANValidate", ResponseNamespace:="http://localhost/TALVEVANValidate", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TALVEVAN_GetWorkerInformation(ByVal strParmXML As String) As String
            ' Despite the similar name, this is a separate operation from TALVEVAN_GetWorkerInfo
            ' with its own SOAPAction, and it sends one XML string.
            Dim results() As Object = Me.Invoke("TALVEVAN_GetWorkerInformation", New Object() {strParmXML})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTALVEVAN_GetWorkerInformation(ByVal strParmXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TALVEVAN_GetWorkerInformation", New Object() {strParmXML}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Call this once for each BeginTALVEVAN_GetWorkerInformation, passing the IAsyncResult
        ''' that Begin returned.
        ''' </summary>
        Public Function EndTALVEVAN_GetWorkerInformation(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TALVEVAN_GetWorkerInformationAsync(ByVal strParmXML As String)
            Me.TALVEVAN_GetWorkerInformationAsync(strParmXML, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is raised through TALVEVAN_GetWorkerInformationCompleted with its own
        ''' event-argument type. Read Result only after checking Error and Cancelled there.
        ''' </summary>
        Public Overloads Sub TALVEVAN_GetWorkerInformationAsync(ByVal strParmXML As String, ByVal userState As Object)
            If (Me.TALVEVAN_GetWorkerInformationOperationCompleted Is Nothing) Then
                Me.TALVEVAN_GetWorkerInformationOperationCompleted = AddressOf Me.OnTALVEVAN_GetWorkerInformationOperationCompleted
            End If
            Me.InvokeAsync("TALVEVAN_GetWorkerInformation", New Object() {strParmXML}, Me.TALVEVAN_GetWorkerInformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTALVEVAN_GetWorkerInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.TALVEVAN_GetWorkerInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TALVEVAN_GetWorkerInformationCompleted(Me, New TALVEVAN_GetWorkerInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows only re-declares the method. Cancelling is done by the base class, which matches
        ''' the pending event-based call started with this same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host name equals localhost in any letter case and the port is
        ''' 1024 or higher. Examples: localhost at 8080 gives True, localhost with no port gets 80
        ''' and gives False, and any other host gives False on any port.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A Nothing or empty address counts as not local. This lets the constructor's
                ' first Url assignment pass through the setter while MyBase.Url is still unset.
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed address, and the exception
            ' propagates to the caller. An address without an explicit port takes the scheme
            ' default: 80 for http and 443 for https.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for TALVEVAN_GetDocTypesCompleted. sender is the TALVEVANLookup instance
    ''' that started the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetDocTypesCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetDocTypesCompletedEventArgs)
    
    ''' <summary>
    ''' Event arguments for TALVEVAN_GetDocTypesCompleted. They carry the outcome of one event-based
    ''' call, and Result gives the returned XML text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetDocTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can construct these arguments. Exception,
        ''' cancellation and userState go to the base class, and Result checks them there.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, and an InvalidOperationException when it was cancelled. Because
                ' of this, results(0) is read only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetEmployerDocTypesCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetEmployerDocTypesCompletedEventArgs)
    
    ''' <summary>
    ''' Same shape as TALVEVAN_GetDocTypesCompletedEventArgs, serving
    ''' TALVEVAN_GetEmployerDocTypesCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetEmployerDocTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' An exception thrown here escapes from the event handler that reads Result,
                ' unless the handler checks Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetCaseDataCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetCaseDataCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one TALVEVAN_GetCaseDataAsync call. Result is the reply text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetCaseDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the only element read, which matches the single string return value
                ' of the operation.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetMultiDataCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetMultiDataCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one TALVEVAN_GetMultiDataAsync call. UserState identifies which call
    ''' it was.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetMultiDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetEmployerDataCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetEmployerDataCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one TALVEVAN_GetEmployerDataAsync call. Its Result behaves like the
    ''' other argument classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetEmployerDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetWorkerInfoCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetWorkerInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of the parameterless TALVEVAN_GetWorkerInfoAsync call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetWorkerInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TALVEVAN_GetWorkerInformationCompletedEventHandler(ByVal sender As Object, ByVal e As TALVEVAN_GetWorkerInformationCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one TALVEVAN_GetWorkerInformationAsync call. It is distinct from the
    ''' TALVEVAN_GetWorkerInfo arguments even though the names are close.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TALVEVAN_GetWorkerInformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A cancelled or failed call never reaches this line, because the check above
                ' throws first.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
