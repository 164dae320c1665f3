' Acts as a SOAP client for a remote invoicing service: each public operation packs its string
' arguments into a document/literal wrapped request and gives back the single string the service
' returns. Every operation comes in three forms: a blocking function that calls the base Invoke,
' two Async overloads that call InvokeAsync, and a private handler that turns the base completion
' data into a per-operation Completed event. For each operation, the first async call creates a
' callback delegate and stores it in that operation's field for reuse. The endpoint comes from
' application settings at construction. The shadowed Url and UseDefaultCredentials properties
' share one flag, so a client first aimed at a localhost high-port endpoint stops sending default
' credentials once it is pointed elsewhere.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PelnozoAPI
    
    ''' <summary>
    ''' The base class SoapHttpClientProtocol does the XML serialization, the HTTP transport and the
    ''' event-based async plumbing, so this class only describes the operations. The binding
    ''' attribute gives the WSDL binding name and namespace the methods belong to.
    ''' DebuggerStepThrough makes the debugger step over these members, and the designer category
    ''' makes tools open the class as code rather than in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="InvoiceAPIPortBinding", [Namespace]:="http://webservice.cetustek.com/")>  _
    Public Class InvoiceAPI
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for UploadAllowanceAsync. It stays Nothing until the first
        ''' async call of that operation and is reused after that. The twelve fields below follow
        ''' the same rule for their own operations.
        ''' </summary>
        Private UploadAllowanceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled on the first TakeInvoiceNumberAsync call and pointed at
        ''' OnTakeInvoiceNumberOperationCompleted.
        ''' </summary>
        Private TakeInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled on the first RegisterInvoiceNumberAsync call; passed to InvokeAsync on every
        ''' later call of that operation.
        ''' </summary>
        Private RegisterInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for QueryInvoiceStatusAsync completions; created lazily like the others.
        ''' </summary>
        Private QueryInvoiceStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadCancelInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueryLoveCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DateTimeSyncOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadCancelAllowanceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for UploadVoidInvoiceAsync completions; it is kept apart from the
        ''' cancel-invoice delegate because each one raises a different event.
        ''' </summary>
        Private UploadVoidInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueryOfficeInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ApplyInvoiceNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for UploadInvoiceAsync completions. If a new operation is added, it needs its
        ''' own field of this kind, because each field is bound to exactly one handler.
        ''' </summary>
        Private UploadInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential choice counts as deliberate: either the caller set
        ''' UseDefaultCredentials, or the constructor found a non-local endpoint. False only while
        ''' default credentials were switched on automatically for a localhost endpoint. The Url
        ''' setter reads this flag to decide whether it may switch them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run first, because the property writes below go to
            ' base-class state.
            MyBase.New
            ' This goes through the shadowed Url setter. At this point MyBase.Url is still
            ' Nothing, so IsLocalFileSystemWebService returns False for it. The AndAlso chain
            ' stops there and the setter only stores the value, so a malformed configured URL is
            ' not parsed on this line.
            Me.Url = Global.erecpapi.My.MySettings.Default.erecpapi_PelnozoAPI_InvoiceAPI
            ' The configured URL is first parsed here. A relative or malformed value makes New Uri
            ' throw, so the constructor fails. Example: a localhost URL on port 8080 gives True; a
            ' localhost URL with no explicit port over http has port 80 and gives False.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Default credentials are turned on for a local high-port endpoint. This
                ' assignment goes through the shadowed setter, which also sets the flag to True.
                Me.UseDefaultCredentials = true
                ' This line must come after the assignment above. It undoes the flag the setter
                ' just raised, so the automatic choice stays reversible by the Url setter.
                ' Swapping the two lines would leave the flag True, and default credentials would
                ' follow the client to any later endpoint.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set at once, so later Url changes never
                ' touch UseDefaultCredentials. The credential setting then stays at whatever the
                ' base class starts with unless a caller sets it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so the credential rule only runs when the client is used
        ''' through a variable of this type; code holding it as the base type sets the base Url
        ''' directly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold to drop credentials. The current endpoint is
                ' local, the credentials were switched on automatically, and the new endpoint is
                ' not local. Example: built for a localhost URL on port 8080 (credentials on, flag
                ' False), then given a remote host on port 443, all three are True and credentials
                ' are switched off. Moving to another localhost high port keeps them on. The value
                ' is only parsed when the first two conditions pass, so in other cases a malformed
                ' value reaches the base setter unchecked.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' MyBase is written instead of Me so the shadowed setter does not run and set
                    ' the flag. A later move back to localhost therefore still counts as
                    ' automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored after the check, because the check has to read the old
                ' endpoint from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so any assignment by a caller also records that the choice is
        ''' deliberate.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set, this flag is never cleared by code outside the constructor, so after
                ' any explicit assignment the Url setter leaves credentials alone for the life of
                ' the object.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event UploadAllowanceCompleted As UploadAllowanceCompletedEventHandler
        
        '''<remarks/>
        Public Event TakeInvoiceNumberCompleted As TakeInvoiceNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event RegisterInvoiceNumberCompleted As RegisterInvoiceNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event QueryInvoiceStatusCompleted As QueryInvoiceStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadCancelInvoiceCompleted As UploadCancelInvoiceCompletedEventHandler
        
        '''<remarks/>
        Public Event QueryLoveCodeCompleted As QueryLoveCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event DateTimeSyncCompleted As DateTimeSyncCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadCancelAllowanceCompleted As UploadCancelAllowanceCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadVoidInvoiceCompleted As UploadVoidInvoiceCompletedEventHandler
        
        '''<remarks/>
        Public Event QueryOfficeInfoCompleted As QueryOfficeInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckInvoiceNumberCompleted As CheckInvoiceNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event ApplyInvoiceNumberCompleted As ApplyInvoiceNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadInvoiceCompleted As UploadInvoiceCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadAllowance(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal allowancexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Invoke finds the method's SOAP description by the name given here and pairs the
            ' array entries with the method's parameters by position. So the name must match this
            ' method, and the array order must match the parameter list. The call blocks until the
            ' response arrives; a SOAP fault comes back from the base class as a SoapException and
            ' transport errors as web exceptions, not as a return value.
            Dim results() As Object = Me.Invoke("UploadAllowance", New Object() {allowancexml, officeid, posno, posid})
            ' The first result slot holds the unqualified "return" element of the response. The
            ' cast is to String, so a response without that element gives Nothing rather than an
            ' empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' This overload passes Nothing as userState, so the completion event reports Nothing
            ' as its UserState and callers cannot tell which of several such calls finished.
            Me.UploadAllowanceAsync(allowancexml, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            ' The delegate is created only once per client instance; later calls reuse the cached
            ' field instead of allocating a new delegate each time.
            If (Me.UploadAllowanceOperationCompleted Is Nothing) Then
                Me.UploadAllowanceOperationCompleted = AddressOf Me.OnUploadAllowanceOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class records the calling thread's
            ' synchronization context and later posts the callback through it, so in a UI app the
            ' Completed event is raised on the thread that started the call. Errors do not throw
            ' here; they arrive in the completion data.
            Me.InvokeAsync("UploadAllowance", New Object() {allowancexml, officeid, posno, posid}, Me.UploadAllowanceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The argument is the base class's InvokeCompletedEventArgs passed as Object. It carries
        ''' the result array, any error, the cancelled flag and the caller's user state.
        ''' </summary>
        Private Sub OnUploadAllowanceOperationCompleted(ByVal arg As Object)
            ' UploadAllowanceCompletedEvent is the hidden delegate field Visual Basic creates for
            ' the event. Checking it lets the handler skip building event args when no one has
            ' subscribed.
            If (Not (Me.UploadAllowanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on as they are. When Error is
                ' set or Cancelled is True, the result array can be Nothing, so handlers should
                ' check those before reading the result.
                RaiseEvent UploadAllowanceCompleted(Me, New UploadAllowanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TakeInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal applyid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Sends four strings in this order: applyid, officeid, posno, posid. The same
            ' officeid, posno and posid trio closes the argument list of every operation in this
            ' class.
            Dim results() As Object = Me.Invoke("TakeInvoiceNumber", New Object() {applyid, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TakeInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            ' Delegates to the five-argument overload with a Nothing user state.
            Me.TakeInvoiceNumberAsync(applyid, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TakeInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.TakeInvoiceNumberOperationCompleted Is Nothing) Then
                Me.TakeInvoiceNumberOperationCompleted = AddressOf Me.OnTakeInvoiceNumberOperationCompleted
            End If
            ' The argument array must list the same four values in the same order as the
            ' synchronous TakeInvoiceNumber, because both use the same SOAP description.
            Me.InvokeAsync("TakeInvoiceNumber", New Object() {applyid, officeid, posno, posid}, Me.TakeInvoiceNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnTakeInvoiceNumberOperationCompleted(ByVal arg As Object)
            ' Returns without doing anything when TakeInvoiceNumberCompleted has no handlers, so
            ' results of unobserved async calls are dropped.
            If (Not (Me.TakeInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TakeInvoiceNumberCompleted(Me, New TakeInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal year As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal month As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicetype As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Six arguments: year, month and invoicetype ahead of the shared trio. Year and month
            ' go over the wire as plain strings, so their format is whatever the caller passes;
            ' nothing here checks or pads them.
            Dim results() As Object = Me.Invoke("RegisterInvoiceNumber", New Object() {year, month, invoicetype, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal invoicetype As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.RegisterInvoiceNumberAsync(year, month, invoicetype, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal invoicetype As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.RegisterInvoiceNumberOperationCompleted Is Nothing) Then
                Me.RegisterInvoiceNumberOperationCompleted = AddressOf Me.OnRegisterInvoiceNumberOperationCompleted
            End If
            ' The array has six slots in declaration order; leaving one out or reordering it sends
            ' wrong values in the wrong elements rather than raising an error here.
            Me.InvokeAsync("RegisterInvoiceNumber", New Object() {year, month, invoicetype, officeid, posno, posid}, Me.RegisterInvoiceNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterInvoiceNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises RegisterInvoiceNumberCompleted with the raw results; the string reply is
                ' read from the event args by the handler.
                RaiseEvent RegisterInvoiceNumberCompleted(Me, New RegisterInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryInvoiceStatus(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicenumber As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicedate As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Five arguments: invoicenumber and invoicedate, then the shared trio. The date is a
            ' string, so its format is the caller's responsibility.
            Dim results() As Object = Me.Invoke("QueryInvoiceStatus", New Object() {invoicenumber, invoicedate, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub QueryInvoiceStatusAsync(ByVal invoicenumber As String, ByVal invoicedate As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.QueryInvoiceStatusAsync(invoicenumber, invoicedate, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub QueryInvoiceStatusAsync(ByVal invoicenumber As String, ByVal invoicedate As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.QueryInvoiceStatusOperationCompleted Is Nothing) Then
                Me.QueryInvoiceStatusOperationCompleted = AddressOf Me.OnQueryInvoiceStatusOperationCompleted
            End If
            ' The async form uses the same five-slot order as the blocking call.
            Me.InvokeAsync("QueryInvoiceStatus", New Object() {invoicenumber, invoicedate, officeid, posno, posid}, Me.QueryInvoiceStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnQueryInvoiceStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueryInvoiceStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueryInvoiceStatusCompleted(Me, New QueryInvoiceStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadCancelInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' The invoice XML is passed as a String parameter, so the serializer writes it as
            ' escaped text inside the invoicexml element, not as nested XML nodes.
            Dim results() As Object = Me.Invoke("UploadCancelInvoice", New Object() {invoicexml, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadCancelInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.UploadCancelInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadCancelInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadCancelInvoiceOperationCompleted Is Nothing) Then
                Me.UploadCancelInvoiceOperationCompleted = AddressOf Me.OnUploadCancelInvoiceOperationCompleted
            End If
            ' Same four-slot order as the blocking UploadCancelInvoice; the XML text is sent
            ' unchanged.
            Me.InvokeAsync("UploadCancelInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadCancelInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadCancelInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadCancelInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadCancelInvoiceCompleted(Me, New UploadCancelInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryLoveCode(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Three arguments only, the shared officeid, posno and posid trio; there is no query
            ' value beyond them.
            Dim results() As Object = Me.Invoke("QueryLoveCode", New Object() {officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub QueryLoveCodeAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.QueryLoveCodeAsync(officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub QueryLoveCodeAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.QueryLoveCodeOperationCompleted Is Nothing) Then
                Me.QueryLoveCodeOperationCompleted = AddressOf Me.OnQueryLoveCodeOperationCompleted
            End If
            ' Same three-slot order as QueryLoveCode; the reply string reaches handlers through
            ' QueryLoveCodeCompleted.
            Me.InvokeAsync("QueryLoveCode", New Object() {officeid, posno, posid}, Me.QueryLoveCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnQueryLoveCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueryLoveCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueryLoveCodeCompleted(Me, New QueryLoveCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DateTimeSync(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Takes only the shared trio and returns the service's string reply; nothing here
            ' turns it into a date or time value.
            Dim results() As Object = Me.Invoke("DateTimeSync", New Object() {officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DateTimeSyncAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.DateTimeSyncAsync(officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DateTimeSyncAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.DateTimeSyncOperationCompleted Is Nothing) Then
                Me.DateTimeSyncOperationCompleted = AddressOf Me.OnDateTimeSyncOperationCompleted
            End If
            ' Raises DateTimeSyncCompleted when done; handlers must parse the returned string
            ' themselves.
            Me.InvokeAsync("DateTimeSync", New Object() {officeid, posno, posid}, Me.DateTimeSyncOperationCompleted, userState)
        End Sub
        
        Private Sub OnDateTimeSyncOperationCompleted(ByVal arg As Object)
            If (Not (Me.DateTimeSyncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DateTimeSyncCompleted(Me, New DateTimeSyncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadCancelAllowance(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal allowancexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same shape as UploadAllowance, with allowance XML sent as escaped text plus the
            ' shared trio, but under a different SOAP operation name.
            Dim results() As Object = Me.Invoke("UploadCancelAllowance", New Object() {allowancexml, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadCancelAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.UploadCancelAllowanceAsync(allowancexml, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadCancelAllowanceAsync(ByVal allowancexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadCancelAllowanceOperationCompleted Is Nothing) Then
                Me.UploadCancelAllowanceOperationCompleted = AddressOf Me.OnUploadCancelAllowanceOperationCompleted
            End If
            ' Sends the four values under the UploadCancelAllowance name; its completion goes
            ' through its own delegate field and event.
            Me.InvokeAsync("UploadCancelAllowance", New Object() {allowancexml, officeid, posno, posid}, Me.UploadCancelAllowanceOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadCancelAllowanceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadCancelAllowanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadCancelAllowanceCompleted(Me, New UploadCancelAllowanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadVoidInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same shape as UploadCancelInvoice, with invoice XML plus the shared trio, but a
            ' different operation name, so the two are told apart only by the string given to
            ' Invoke.
            Dim results() As Object = Me.Invoke("UploadVoidInvoice", New Object() {invoicexml, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadVoidInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.UploadVoidInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadVoidInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadVoidInvoiceOperationCompleted Is Nothing) Then
                Me.UploadVoidInvoiceOperationCompleted = AddressOf Me.OnUploadVoidInvoiceOperationCompleted
            End If
            ' Completion of this call is reported only through UploadVoidInvoiceCompleted, not
            ' through the cancel-invoice event.
            Me.InvokeAsync("UploadVoidInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadVoidInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadVoidInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadVoidInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadVoidInvoiceCompleted(Me, New UploadVoidInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function QueryOfficeInfo(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Takes only the shared trio; the returned string is passed back without any parsing.
            Dim results() As Object = Me.Invoke("QueryOfficeInfo", New Object() {officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub QueryOfficeInfoAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.QueryOfficeInfoAsync(officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub QueryOfficeInfoAsync(ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.QueryOfficeInfoOperationCompleted Is Nothing) Then
                Me.QueryOfficeInfoOperationCompleted = AddressOf Me.OnQueryOfficeInfoOperationCompleted
            End If
            Me.InvokeAsync("QueryOfficeInfo", New Object() {officeid, posno, posid}, Me.QueryOfficeInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnQueryOfficeInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueryOfficeInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueryOfficeInfoCompleted(Me, New QueryOfficeInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal applyid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Same arguments as TakeInvoiceNumber (applyid first), sent under the
            ' CheckInvoiceNumber operation name.
            Dim results() As Object = Me.Invoke("CheckInvoiceNumber", New Object() {applyid, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.CheckInvoiceNumberAsync(applyid, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckInvoiceNumberAsync(ByVal applyid As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.CheckInvoiceNumberOperationCompleted Is Nothing) Then
                Me.CheckInvoiceNumberOperationCompleted = AddressOf Me.OnCheckInvoiceNumberOperationCompleted
            End If
            ' Four-slot order as in the blocking call; the result is raised through
            ' CheckInvoiceNumberCompleted.
            Me.InvokeAsync("CheckInvoiceNumber", New Object() {applyid, officeid, posno, posid}, Me.CheckInvoiceNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckInvoiceNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckInvoiceNumberCompleted(Me, New CheckInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApplyInvoiceNumber(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal year As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal month As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Five arguments: year and month, then the shared trio. Compared with
            ' RegisterInvoiceNumber there is no invoicetype slot, so the two array layouts must
            ' not be mixed up.
            Dim results() As Object = Me.Invoke("ApplyInvoiceNumber", New Object() {year, month, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ApplyInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.ApplyInvoiceNumberAsync(year, month, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ApplyInvoiceNumberAsync(ByVal year As String, ByVal month As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.ApplyInvoiceNumberOperationCompleted Is Nothing) Then
                Me.ApplyInvoiceNumberOperationCompleted = AddressOf Me.OnApplyInvoiceNumberOperationCompleted
            End If
            ' The five-slot array mirrors the blocking ApplyInvoiceNumber exactly.
            Me.InvokeAsync("ApplyInvoiceNumber", New Object() {year, month, officeid, posno, posid}, Me.ApplyInvoiceNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnApplyInvoiceNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.ApplyInvoiceNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ApplyInvoiceNumberCompleted(Me, New ApplyInvoiceNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://webservice.cetustek.com/", ResponseNamespace:="http://webservice.cetustek.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadInvoice(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal invoicexml As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal officeid As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal posid As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> String
            ' Sends invoice XML as escaped text plus the shared trio and returns the service's
            ' string reply.
            Dim results() As Object = Me.Invoke("UploadInvoice", New Object() {invoicexml, officeid, posno, posid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String)
            Me.UploadInvoiceAsync(invoicexml, officeid, posno, posid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadInvoiceAsync(ByVal invoicexml As String, ByVal officeid As String, ByVal posno As String, ByVal posid As String, ByVal userState As Object)
            If (Me.UploadInvoiceOperationCompleted Is Nothing) Then
                Me.UploadInvoiceOperationCompleted = AddressOf Me.OnUploadInvoiceOperationCompleted
            End If
            ' Same four-slot order as the blocking UploadInvoice; its completion delegate was
            ' cached in UploadInvoiceOperationCompleted on first use.
            Me.InvokeAsync("UploadInvoice", New Object() {invoicexml, officeid, posno, posid}, Me.UploadInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadInvoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises UploadInvoiceCompleted with the base completion data, including any error
                ' or cancellation.
                RaiseEvent UploadInvoiceCompleted(Me, New UploadInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes straight to the base class, which stops the pending async call started with
            ' this userState; that call's Completed event then reports Cancelled as True. Calls
            ' started with a distinct state object can be cancelled one by one.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a local development endpoint. Both the constructor and
        ''' the Url setter use it for the credential rule.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or empty gives False before any parsing. That is why the Url setter's first
            ' check passes safely while MyBase.Url is still unset.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Only absolute URLs parse; a relative or malformed string throws UriFormatException
            ' from here, and so from whichever caller reached it.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
