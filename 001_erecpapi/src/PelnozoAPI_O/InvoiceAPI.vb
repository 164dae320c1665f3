Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PelnozoAPI_O
    
    ''' <summary>
    ''' Client for the invoice service over document/literal SOAP. Each operation comes as a
    ''' blocking method that returns the reply as a string, plus two async overloads whose result
    ''' arrives through a matching Completed event. Every call ends with officeid, posno and posid,
    ''' in that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="InvoiceAPIPortBinding", [Namespace]:="http://webservice.cetustek.com/")>  _
    Public Class InvoiceAPI
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the callback that QueryInvoiceStatusAsync hands to InvokeAsync. It stays Nothing
        ''' until that method first runs and then points at OnQueryInvoiceStatusOperationCompleted.
        ''' All thirteen callback fields here follow this pattern, each for its own operation. Code
        ''' in this class only ever assigns them when they are Nothing and never resets them.
        ''' </summary>
        Private QueryInvoiceStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for ApplyInvoiceNumberAsync. It is filled on the first call and points
        ''' at OnApplyInvoiceNumberOperationCompleted from then on.
        ''' </summary>
        Private ApplyInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for RegisterInvoiceNumberAsync. It stays Nothing until that method first
        ''' runs.
        ''' </summary>
        Private RegisterInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for TakeInvoiceNumberAsync. It is created lazily and shared by every
        ''' later async call of that operation.
        ''' </summary>
        Private TakeInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for QueryLoveCodeAsync. It routes completions to
        ''' OnQueryLoveCodeOperationCompleted.
        ''' </summary>
        Private QueryLoveCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for QueryOfficeInfoAsync. It is created on the first async call only.
        ''' </summary>
        Private QueryOfficeInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UploadInvoiceAsync. Overlapping uploads all share this one delegate
        ''' and are told apart only by their userState.
        ''' </summary>
        Private UploadInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UploadCancelInvoiceAsync. It stays Nothing until first use.
        ''' </summary>
        Private UploadCancelInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UploadAllowanceAsync. It routes to
        ''' OnUploadAllowanceOperationCompleted.
        ''' </summary>
        Private UploadAllowanceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UploadCancelAllowanceAsync. It is created lazily on the first async
        ''' call.
        ''' </summary>
        Private UploadCancelAllowanceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for UploadVoidInvoiceAsync. It is reused for every later async void
        ''' call.
        ''' </summary>
        Private UploadVoidInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for DateTimeSyncAsync. It stays Nothing until that method first runs.
        ''' </summary>
        Private DateTimeSyncOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for CheckInvoiceNumberAsync. It routes to
        ''' OnCheckInvoiceNumberOperationCompleted.
        ''' </summary>
        Private CheckInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the configured URL was not
        ''' local. While it is False, the Url setter may switch default credentials off again. This
        ''' way it only undoes what the constructor switched on by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from the project's settings class, then records whether default
        ''' credentials were switched on by the code itself. Trace: with host localhost on port
        ''' 8080, UseDefaultCredentials ends True and the flag ends False. With any other host the
        ''' credentials are left as the base set them, and the flag ends True.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so its defaults are in place before the shadowed
            ' Url and UseDefaultCredentials setters below read or change them.
            MyBase.New
            ' This goes through the shadowed Url setter. The base URL is still empty at this
            ' point, so the setter never clears credentials here.
            Me.Url = Global.erecpapi.My.MySettings.Default.erecpapi_PelnozoAPI_O_InvoiceAPI
            ' Reads back through the shadowed getter, which returns MyBase.Url. The test therefore
            ' sees exactly the value that was just stored.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through Me runs the shadowed setter, which marks the flag True. The
                ' next line must come after it to put the flag back to False, because this choice
                ' was automatic, not the caller's.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a remote URL the credential setting is treated as the caller's, so a later
                ' Url change leaves it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: the credential logic below runs only when the property is
        ''' reached through an InvoiceAPI reference. Code that sets Url through a
        ''' SoapHttpClientProtocol reference skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The getter adds nothing to the base value. Reads through an InvoiceAPI reference
                ' and through a base-class reference agree; only writes behave differently.
                Return MyBase.Url
            End Get
            Set
                ' Clears credentials only when all three hold: the old URL is local, default
                ' credentials were switched on automatically, and the new URL is not local. For
                ' example, going from localhost:8080 to a remote host clears them, but going from
                ' localhost:8080 to localhost:9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Set on MyBase so the flag stays False; the shadowed setter would mark the
                    ' choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Must come after the check, because the check reads the old URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks the choice as explicit. After that, Url
        ''' changes never touch it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Plain pass-through to the base, so reading never changes the flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written first. If the caller reads the property right after,
                ' they see the new value whether or not the flag was already True.
                MyBase.UseDefaultCredentials = value
                ' The constructor's local-URL branch is the only place that sets this flag to
                ' False. Once any caller assigns the property, a later Url change can no longer
                ' clear the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only at the end of QueryInvoiceStatusAsync; the blocking QueryInvoiceStatus never
        ''' raises it. Visual Basic backs each event with a hidden field named after the event plus
        ''' "Event". The On…OperationCompleted methods test that field before raising.
        ''' </summary>
        Public Event QueryInvoiceStatusCompleted As QueryInvoiceStatusCompletedEventHandler
        
        ''' <summary>
        ''' Raised only by the async path of ApplyInvoiceNumber, once per call, after the reply,
        ''' fault or cancellation.
        ''' </summary>
        Public Event ApplyInvoiceNumberCompleted As ApplyInvoiceNumberCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after RegisterInvoiceNumberAsync completes. The blocking
        ''' RegisterInvoiceNumber returns its result directly instead.
        ''' </summary>
        Public Event RegisterInvoiceNumberCompleted As RegisterInvoiceNumberCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per TakeInvoiceNumberAsync call. If no handler is attached when the call
        ''' ends, that outcome is lost.
        ''' </summary>
        Public Event TakeInvoiceNumberCompleted As TakeInvoiceNumberCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after QueryLoveCodeAsync completes, on the context captured when the call
        ''' started.
        ''' </summary>
        Public Event QueryLoveCodeCompleted As QueryLoveCodeCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after QueryOfficeInfoAsync completes. The blocking QueryOfficeInfo does not
        ''' touch it.
        ''' </summary>
        Public Event QueryOfficeInfoCompleted As QueryOfficeInfoCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per UploadInvoiceAsync call. A handler should check Error and Cancelled
        ''' before reading a result.
        ''' </summary>
        Public Event UploadInvoiceCompleted As UploadInvoiceCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after UploadCancelInvoiceAsync completes.
        ''' </summary>
        Public Event UploadCancelInvoiceCompleted As UploadCancelInvoiceCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after UploadAllowanceAsync completes, carrying that call's userState.
        ''' </summary>
        Public Event UploadAllowanceCompleted As UploadAllowanceCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after UploadCancelAllowanceAsync completes.
        ''' </summary>
        Public Event UploadCancelAllowanceCompleted As UploadCancelAllowanceCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after UploadVoidInvoiceAsync completes.
        ''' </summary>
        Public Event UploadVoidInvoiceCompleted As UploadVoidInvoiceCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after DateTimeSyncAsync completes.
        ''' </summary>
        Public Event DateTimeSyncCompleted As DateTimeSyncCompletedEventHandler
        
        ''' <summary>
        ''' Raised only after CheckInvoiceNumberAsync completes. It is the last of the thirteen
        ''' completion events, one per operation.
        ''' </summary>
        Public Event CheckInvoiceNumberCompleted As CheckInvoiceNumberCompletedEventHandler
        
        ''' <summary>
        ''' Wrapped, literal and unqualified: each parameter name becomes the name of a child
        ''' element of the request. Renaming a parameter therefore changes what is sent. The
        ''' SOAPAction is empty, so the service must route by the body element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryInvoiceStatus(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicenumber As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicedate As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' The operation name string must match the method name, because Invoke finds this
            ' method's SOAP attributes by that name. The array order must match the parameter
            ' order. A SOAP fault is raised as SoapException and a transport failure as
            ' WebException. The reply's "return" element comes back as results(0).
            Dim results() As Object = Me.Invoke("QueryInvoiceStatus", New Object() {invoicenumber, invoicedate, officeid, posno, posid})
            ' Only the first element of results is read. If it is Nothing, CType to String gives
            ' Nothing rather than throwing, so callers should be ready for a Nothing reply as well
            ' as a string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same call with no userState.
        ''' </summary>
        Public Overloads Sub QueryInvoiceStatusAsync(ByVal invoicenumber As String, ByVal invoicedate As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Passing Nothing makes the event's UserState Nothing too. Overlapping calls made
            ' through this overload cannot be told apart in the handler.
            Me.QueryInvoiceStatusAsync(invoicenumber, invoicedate, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back in the event arguments and is the key for CancelAsync. Give each
        ''' call that is still pending its own value if it may need to be cancelled.
        ''' </summary>
        Public Overloads Sub QueryInvoiceStatusAsync(ByVal invoicenumber As String, ByVal invoicedate As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            ' The callback delegate is created on first use and reused for every later async call
            ' of this operation.
            If (Me.QueryInvoiceStatusOperationCompleted Is Nothing) Then
                Me.QueryInvoiceStatusOperationCompleted = AddressOf Me.OnQueryInvoiceStatusOperationCompleted
            End If
            ' Returns at once. The callback is posted to the synchronization context captured
            ' here, so in a UI application the event is raised on the thread that started the
            ' call.
            Me.InvokeAsync("QueryInvoiceStatus", New Object() {invoicenumber, invoicedate, officeid, posno, posid}, Me.QueryInvoiceStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs that the base class posts when the call ends.
        ''' </summary>
        Private Sub OnQueryInvoiceStatusOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome is dropped, including any error or
            ' cancellation.
            If (Not (Me.QueryInvoiceStatusCompletedEvent) Is Nothing) Then
                ' The object posted back by InvokeAsync is cast to InvokeCompletedEventArgs. CType
                ' throws InvalidCastException if anything else ever arrives here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged together with the
                ' raw results array.
                RaiseEvent QueryInvoiceStatusCompleted(Me, New QueryInvoiceStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Applies for invoice numbers for the given year and month. Both are sent as strings
        ''' exactly as passed, with no formatting here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApplyInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal year As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal month As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Argument order: year, month, officeid, posno, posid.
            Dim results() As Object = Me.Invoke("ApplyInvoiceNumber", New Object() {year, month, officeid, posno, posid})
            ' Reads only results(0). A SOAP fault never reaches this line, because Invoke has
            ' already thrown.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the userState overload with Nothing, so the result carries no caller tag.
        ''' </summary>
        Public Overloads Sub ApplyInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.ApplyInvoiceNumberAsync(year, month, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Works like QueryInvoiceStatusAsync. It returns at once, and the outcome later arrives
        ''' through ApplyInvoiceNumberCompleted.
        ''' </summary>
        Public Overloads Sub ApplyInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            ' The delegate is made only once, so every ApplyInvoiceNumber async call posts back to
            ' the same handler.
            If (Me.ApplyInvoiceNumberOperationCompleted Is Nothing) Then
                Me.ApplyInvoiceNumberOperationCompleted = AddressOf Me.OnApplyInvoiceNumberOperationCompleted
            End If
            ' The values must be listed in the same order as ApplyInvoiceNumber's parameters. The
            ' base class maps them by position onto the request elements: year first, posid last.
            Me.InvokeAsync("ApplyInvoiceNumber", New Object() {year, month, officeid, posno, posid}, Me.ApplyInvoiceNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's completion object into the typed ApplyInvoiceNumberCompleted
        ''' event.
        ''' </summary>
        Private Sub OnApplyInvoiceNumberOperationCompleted(ByVal arg As Object)
            ' Tests the hidden ApplyInvoiceNumberCompletedEvent field. With no subscriber, no
            ' event arguments are built, and any error from the call goes unseen.
            If (Not (Me.ApplyInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is handed over as the raw array. Error, Cancelled and UserState go
                ' alongside it unchanged.
                RaiseEvent ApplyInvoiceNumberCompleted(Me, New ApplyInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like ApplyInvoiceNumber, with invoicetype added between month and officeid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal year As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal month As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicetype As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Argument order: year, month, invoicetype, officeid, posno, posid.
            Dim results() As Object = Me.Invoke("RegisterInvoiceNumber", New Object() {year, month, invoicetype, officeid, posno, posid})
            ' The reply's first element is returned as a string; no further checking happens here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState. Give a userState through the other overload if the
        ''' call may need CancelAsync.
        ''' </summary>
        Public Overloads Sub RegisterInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal invoicetype As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.RegisterInvoiceNumberAsync(year, month, invoicetype, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same async pattern as ApplyInvoiceNumberAsync, with invoicetype as the extra third
        ''' argument.
        ''' </summary>
        Public Overloads Sub RegisterInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal invoicetype As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.RegisterInvoiceNumberOperationCompleted Is Nothing) Then
                Me.RegisterInvoiceNumberOperationCompleted = AddressOf Me.OnRegisterInvoiceNumberOperationCompleted
            End If
            ' The six values go in parameter order. Putting invoicetype elsewhere would fill the
            ' wrong request elements.
            Me.InvokeAsync("RegisterInvoiceNumber", New Object() {year, month, invoicetype, officeid, posno, posid}, Me.RegisterInvoiceNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegisterInvoiceNumberCompleted from the base completion object, but only if a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnRegisterInvoiceNumberOperationCompleted(ByVal arg As Object)
            ' If no handler is attached when the call ends, the result, error or cancellation of
            ' that call is simply dropped.
            If (Not (Me.RegisterInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterInvoiceNumberCompleted(Me, New RegisterInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes numbers by applyid rather than by year and month.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TakeInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal applyid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Argument order: applyid, officeid, posno, posid.
            Dim results() As Object = Me.Invoke("TakeInvoiceNumber", New Object() {applyid, officeid, posno, posid})
            ' Returns the reply's first element as a string. A missing value comes back as
            ' Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-userState overload. The handler will see UserState as Nothing.
        ''' </summary>
        Public Overloads Sub TakeInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.TakeInvoiceNumberAsync(applyid, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts TakeInvoiceNumber without blocking. The reply later raises
        ''' TakeInvoiceNumberCompleted.
        ''' </summary>
        Public Overloads Sub TakeInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.TakeInvoiceNumberOperationCompleted Is Nothing) Then
                Me.TakeInvoiceNumberOperationCompleted = AddressOf Me.OnTakeInvoiceNumberOperationCompleted
            End If
            ' Four values, with applyid first. The order must stay in step with
            ' TakeInvoiceNumber's parameter list.
            Me.InvokeAsync("TakeInvoiceNumber", New Object() {applyid, officeid, posno, posid}, Me.TakeInvoiceNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for TakeInvoiceNumberAsync. It does nothing when no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnTakeInvoiceNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.TakeInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base arguments unchanged into TakeInvoiceNumberCompletedEventArgs and
                ' raises the event on the captured context.
                RaiseEvent TakeInvoiceNumberCompleted(Me, New TakeInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries donation codes. It sends only the three identifying values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryLoveCode(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Only three values, so the request body holds just officeid, posno and posid, in that
            ' order.
            Dim results() As Object = Me.Invoke("QueryLoveCode", New Object() {officeid, posno, posid})
            ' Returns the first reply element as a string, with no parsing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub QueryLoveCodeAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.QueryLoveCodeAsync(officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of QueryLoveCode. It caches the callback and returns at once.
        ''' </summary>
        Public Overloads Sub QueryLoveCodeAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.QueryLoveCodeOperationCompleted Is Nothing) Then
                Me.QueryLoveCodeOperationCompleted = AddressOf Me.OnQueryLoveCodeOperationCompleted
            End If
            ' The array matches QueryLoveCode's three parameters by position.
            Me.InvokeAsync("QueryLoveCode", New Object() {officeid, posno, posid}, Me.QueryLoveCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for QueryLoveCodeAsync. It raises the typed event only when someone
        ''' listens.
        ''' </summary>
        Private Sub OnQueryLoveCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueryLoveCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through unchanged. A handler must check them,
                ' because no exception is thrown on this path.
                RaiseEvent QueryLoveCodeCompleted(Me, New QueryLoveCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries office data. It takes the same arguments as QueryLoveCode.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryOfficeInfo(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same three-value body as QueryLoveCode. Only the operation name, and so the
            ' request's wrapper element, differs.
            Dim results() As Object = Me.Invoke("QueryOfficeInfo", New Object() {officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub QueryOfficeInfoAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.QueryOfficeInfoAsync(officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of QueryOfficeInfo. Its outcome arrives through QueryOfficeInfoCompleted.
        ''' </summary>
        Public Overloads Sub QueryOfficeInfoAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.QueryOfficeInfoOperationCompleted Is Nothing) Then
                Me.QueryOfficeInfoOperationCompleted = AddressOf Me.OnQueryOfficeInfoOperationCompleted
            End If
            ' The three values are given in the same order as the blocking method's parameters.
            Me.InvokeAsync("QueryOfficeInfo", New Object() {officeid, posno, posid}, Me.QueryOfficeInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for QueryOfficeInfoAsync. It returns without effect when the event
        ''' has no handler.
        ''' </summary>
        Private Sub OnQueryOfficeInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueryOfficeInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the base results through untouched into
                ' QueryOfficeInfoCompletedEventArgs.
                RaiseEvent QueryOfficeInfoCompleted(Me, New QueryOfficeInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends invoicexml as a single string element. The XML serializer escapes its markup as
        ''' text, so the service receives it as text, not as nested elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' The XML text goes first, then the three identifying values. Swapping them would send
            ' the document in the officeid element.
            Dim results() As Object = Me.Invoke("UploadInvoice", New Object() {invoicexml, officeid, posno, posid})
            ' Returns the service's reply as a string; any status inside it is not examined here.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState. Such an upload cannot be told apart from other
            ' pending uploads in the handler.
            Me.UploadInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of UploadInvoice. The invoicexml string is sent in the same way as in the
        ''' blocking call.
        ''' </summary>
        Public Overloads Sub UploadInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadInvoiceOperationCompleted Is Nothing) Then
                Me.UploadInvoiceOperationCompleted = AddressOf Me.OnUploadInvoiceOperationCompleted
            End If
            ' The values are given in parameter order. The cached callback is shared by every
            ' pending upload of this kind.
            Me.InvokeAsync("UploadInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadInvoiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadInvoiceAsync. It does nothing when no handler is attached.
        ''' </summary>
        Private Sub OnUploadInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed upload reaches the handler only through Error. Nothing is thrown on the
                ' async path.
                RaiseEvent UploadInvoiceCompleted(Me, New UploadInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as UploadInvoice, for a cancellation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadCancelInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same four-value layout as UploadInvoice, sent under the UploadCancelInvoice wrapper
            ' element.
            Dim results() As Object = Me.Invoke("UploadCancelInvoice", New Object() {invoicexml, officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadCancelInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.UploadCancelInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of UploadCancelInvoice, following the shared pattern: a cached callback and
        ''' an immediate return.
        ''' </summary>
        Public Overloads Sub UploadCancelInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadCancelInvoiceOperationCompleted Is Nothing) Then
                Me.UploadCancelInvoiceOperationCompleted = AddressOf Me.OnUploadCancelInvoiceOperationCompleted
            End If
            ' The values are given in parameter order, with invoicexml first.
            Me.InvokeAsync("UploadCancelInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadCancelInvoiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadCancelInvoiceAsync. It only acts when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnUploadCancelInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadCancelInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base outcome unchanged into UploadCancelInvoiceCompletedEventArgs.
                RaiseEvent UploadCancelInvoiceCompleted(Me, New UploadCancelInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as UploadInvoice, but the first element is allowancexml.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadAllowance(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal allowancexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' allowancexml goes first, then the three identifying values. It is sent as escaped
            ' text, like invoicexml.
            Dim results() As Object = Me.Invoke("UploadAllowance", New Object() {allowancexml, officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.UploadAllowanceAsync(allowancexml, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of UploadAllowance. Its outcome arrives through UploadAllowanceCompleted.
        ''' </summary>
        Public Overloads Sub UploadAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadAllowanceOperationCompleted Is Nothing) Then
                Me.UploadAllowanceOperationCompleted = AddressOf Me.OnUploadAllowanceOperationCompleted
            End If
            ' The four values are given in the same order as UploadAllowance's parameters.
            Me.InvokeAsync("UploadAllowance", New Object() {allowancexml, officeid, posno, posid}, Me.UploadAllowanceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadAllowanceAsync. It returns without effect when no one
        ''' listens.
        ''' </summary>
        Private Sub OnUploadAllowanceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadAllowanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState into
                ' UploadAllowanceCompletedEventArgs as received.
                RaiseEvent UploadAllowanceCompleted(Me, New UploadAllowanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as UploadAllowance, for cancelling an allowance.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadCancelAllowance(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal allowancexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same layout as UploadAllowance, sent under the UploadCancelAllowance wrapper
            ' element.
            Dim results() As Object = Me.Invoke("UploadCancelAllowance", New Object() {allowancexml, officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadCancelAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.UploadCancelAllowanceAsync(allowancexml, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of UploadCancelAllowance. It caches the callback and returns at once.
        ''' </summary>
        Public Overloads Sub UploadCancelAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadCancelAllowanceOperationCompleted Is Nothing) Then
                Me.UploadCancelAllowanceOperationCompleted = AddressOf Me.OnUploadCancelAllowanceOperationCompleted
            End If
            ' The values are given in parameter order, with allowancexml first.
            Me.InvokeAsync("UploadCancelAllowance", New Object() {allowancexml, officeid, posno, posid}, Me.UploadCancelAllowanceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadCancelAllowanceAsync. It acts only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnUploadCancelAllowanceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadCancelAllowanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the base outcome unchanged.
                RaiseEvent UploadCancelAllowanceCompleted(Me, New UploadCancelAllowanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as UploadInvoice, for voiding an invoice.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadVoidInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same layout as UploadInvoice, sent under the UploadVoidInvoice wrapper element.
            Dim results() As Object = Me.Invoke("UploadVoidInvoice", New Object() {invoicexml, officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadVoidInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.UploadVoidInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of UploadVoidInvoice. Its outcome arrives through UploadVoidInvoiceCompleted.
        ''' </summary>
        Public Overloads Sub UploadVoidInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadVoidInvoiceOperationCompleted Is Nothing) Then
                Me.UploadVoidInvoiceOperationCompleted = AddressOf Me.OnUploadVoidInvoiceOperationCompleted
            End If
            ' The values are given in parameter order, with invoicexml first.
            Me.InvokeAsync("UploadVoidInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadVoidInvoiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadVoidInvoiceAsync. It does nothing without a handler.
        ''' </summary>
        Private Sub OnUploadVoidInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadVoidInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base outcome unchanged into UploadVoidInvoiceCompletedEventArgs.
                RaiseEvent UploadVoidInvoiceCompleted(Me, New UploadVoidInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the service for its time. The reply is returned as a string and is not parsed here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DateTimeSync(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Sends only the three identifying values. Since the call blocks for the whole round
            ' trip, the returned time is already old by the network delay.
            Dim results() As Object = Me.Invoke("DateTimeSync", New Object() {officeid, posno, posid})
            ' Returns the reply's first element as a string; no date conversion happens here.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DateTimeSyncAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.DateTimeSyncAsync(officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of DateTimeSync. Its outcome arrives through DateTimeSyncCompleted.
        ''' </summary>
        Public Overloads Sub DateTimeSyncAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.DateTimeSyncOperationCompleted Is Nothing) Then
                Me.DateTimeSyncOperationCompleted = AddressOf Me.OnDateTimeSyncOperationCompleted
            End If
            ' The three values are given in parameter order.
            Me.InvokeAsync("DateTimeSync", New Object() {officeid, posno, posid}, Me.DateTimeSyncOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for DateTimeSyncAsync. It acts only when a handler is attached.
        ''' </summary>
        Private Sub OnDateTimeSyncOperationCompleted(ByVal arg As Object)
            If (Not (Me.DateTimeSyncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the base outcome unchanged into DateTimeSyncCompletedEventArgs.
                RaiseEvent DateTimeSyncCompleted(Me, New DateTimeSyncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same arguments as TakeInvoiceNumber, in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal applyid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' applyid goes first, then officeid, posno and posid, under the CheckInvoiceNumber
            ' wrapper element.
            Dim results() As Object = Me.Invoke("CheckInvoiceNumber", New Object() {applyid, officeid, posno, posid})
            ' Returns the reply's first element as a string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Forwards with a Nothing userState.
            Me.CheckInvoiceNumberAsync(applyid, officeid, posno, posid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of CheckInvoiceNumber. Its outcome arrives through
        ''' CheckInvoiceNumberCompleted.
        ''' </summary>
        Public Overloads Sub CheckInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.CheckInvoiceNumberOperationCompleted Is Nothing) Then
                Me.CheckInvoiceNumberOperationCompleted = AddressOf Me.OnCheckInvoiceNumberOperationCompleted
            End If
            ' The values are given in parameter order, with applyid first.
            Me.InvokeAsync("CheckInvoiceNumber", New Object() {applyid, officeid, posno, posid}, Me.CheckInvoiceNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for CheckInvoiceNumberAsync. It does nothing without a handler.
        ''' </summary>
        Private Sub OnCheckInvoiceNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base outcome unchanged into CheckInvoiceNumberCompletedEventArgs.
                RaiseEvent CheckInvoiceNumberCompleted(Me, New CheckInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call started with this userState. Its Completed event then reports
        ''' Cancelled instead of a result.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Only forwards to the base and adds nothing, so calling CancelAsync through a
            ' base-class reference has the same effect.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Nothing returns False before New Uri is reached, so the Url setter's first check
                ' on a base URL that was never set does not throw.
                Return false
            End If
            ' A value that is not an absolute URI, such as a relative path, makes New System.Uri
            ' throw UriFormatException. That exception escapes from the constructor and from the
            ' Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When the URL names no port, Uri.Port gives the scheme's default, so plain http on
            ' localhost reads as 80 and fails. For example, localhost:8080 gives True,
            ' LOCALHOST:1024 gives True because case is ignored, and localhost:1023 gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Both conditions hold, so the caller treats this URL as local for the
                ' default-credential logic.
                Return true
            End If
            ' Covers every absolute URI that is not localhost on a port of 1024 or higher.
            Return false
        End Function
    End Class
    
End Namespace
