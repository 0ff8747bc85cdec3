' Wraps a remote SOAP service for customer registration, login, account lookup, e-mail checking
' and country, state and date lookups, together with the XML-serialized types it sends and one
' typed result wrapper. Each remote operation has three parts. A blocking function calls Invoke
' and casts the first returned object. An Async pair starts the same call with an optional
' userState. A private handler turns the base class's InvokeCompletedEventArgs into a typed
' Completed event. The constructor reads the endpoint from application settings, and the shadowed
' Url and UseDefaultCredentials properties share a flag, so default credentials chosen
' automatically for a localhost endpoint are dropped when the URL later points elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.valrelix.www
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CustRegSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustReg
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation. Each is created on the first Async call for its
        ''' operation and then reused, and it points at the matching private On...OperationCompleted
        ''' handler. While a field is Nothing, that operation has not yet been started
        ''' asynchronously on this instance.
        ''' </summary>
        Private AccountDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EmailCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCountryListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStateListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSystemDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the endpoint was not
        ''' local at construction. While it is False, moving Url from a localhost endpoint to a
        ''' non-local one switches default credentials off. As a Boolean field it starts out False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter below. That setter's credential test first
            ' checks the previous base URL, and useDefaultCredentialsSetExplicitly is still False
            ' at this point.
            Me.Url = My.MySettings.Default.BraneRix_com_valrelix_www_CustReg
            ' This is the first place the configured URL is parsed as a System.Uri, so a setting
            ' that is not an absolute URI makes the constructor throw. Example: a setting whose
            ' host is localhost and whose port is 8080 takes the first branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Runs through the shadowed setter, which sets the explicit flag to True. The next
                ' line must come after this one so the choice is recorded as automatic; if the
                ' order were swapped, the flag would end up True.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as an explicit choice, so later Url changes on this
                ' instance never alter credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the URL can undo automatically chosen default
        ''' credentials. Code that holds this object through a SoapHttpClientProtocol reference
        ''' calls the base property instead and skips this check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current endpoint is localhost on port 1024 or
                ' higher, credentials were set automatically, and the new value is not such an
                ' endpoint. Example: moving from localhost:8080 to a remote host turns credentials
                ' off, while moving from localhost:8080 to localhost:9090 keeps them. Because
                ' AndAlso stops at the first false test, the new value is parsed only when the
                ' first two tests pass.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written on MyBase so the explicit flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment through this class, even of the value
        ''' already in place, records the credential choice as explicit and stops the Url setter
        ''' from changing it later.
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
        
        '''<remarks/>
        Public Event AccountDetailsCompleted As AccountDetailsCompletedEventHandler
        
        '''<remarks/>
        Public Event EmailCheckCompleted As EmailCheckCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCountryListCompleted As GetCountryListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetStateListCompleted As GetStateListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSystemDateCompleted As GetSystemDateCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        '''<remarks/>
        Public Event RegisterCompleted As RegisterCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AccountDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountDetails(ByVal UserID As Long) As System.Xml.XmlElement
            ' The name passed to Invoke must equal this method's own name, because the base class
            ' uses it to find the method and its SOAP attribute. With the wrapped parameter style,
            ' the parameter name UserID becomes the child element name, so renaming the parameter
            ' changes the request.
            Dim results() As Object = Me.Invoke("AccountDetails", New Object() {UserID})
            ' Invoke returns the reply's return value as element 0 of the array. If the reply
            ' carried no element, the result is Nothing.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountDetailsAsync(ByVal UserID As Long)
            ' Same as the two-argument overload with Nothing as userState, so the completion event
            ' reports a UserState of Nothing.
            Me.AccountDetailsAsync(UserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountDetailsAsync(ByVal UserID As Long, ByVal userState As Object)
            ' The delegate is built once and kept in the field, so repeated calls reuse it instead
            ' of creating a new one each time.
            If (Me.AccountDetailsOperationCompleted Is Nothing) Then
                Me.AccountDetailsOperationCompleted = AddressOf Me.OnAccountDetailsOperationCompleted
            End If
            ' Returns at once. The reply later reaches OnAccountDetailsOperationCompleted through
            ' the cached callback, with userState handed back unchanged. The base class tracks
            ' pending calls by userState, so overlapping calls need distinct state objects.
            Me.InvokeAsync("AccountDetails", New Object() {UserID}, Me.AccountDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs typed as Object. If nobody has
        ''' subscribed to AccountDetailsCompleted, the outcome, including any error, is discarded.
        ''' </summary>
        Private Sub OnAccountDetailsOperationCompleted(ByVal arg As Object)
            ' AccountDetailsCompletedEvent is the delegate field that VB declares for the
            ' AccountDetailsCompleted event; Nothing means no handlers are attached.
            If (Not (Me.AccountDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the result array, error, cancellation flag and user state into the typed
                ' arguments. The reply value is read only later through Result, which rethrows any
                ' stored error.
                RaiseEvent AccountDetailsCompleted(Me, New AccountDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EmailCheck", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailCheck(ByVal EmailID As String) As Long
            ' EmailCheck sends EmailID as a single string element and expects a Long back.
            Dim results() As Object = Me.Invoke("EmailCheck", New Object() {EmailID})
            ' CType turns a Nothing result into 0, so a zero return cannot be told apart from a
            ' missing value.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EmailCheckAsync(ByVal EmailID As String)
            Me.EmailCheckAsync(EmailID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EmailCheckAsync(ByVal EmailID As String, ByVal userState As Object)
            If (Me.EmailCheckOperationCompleted Is Nothing) Then
                Me.EmailCheckOperationCompleted = AddressOf Me.OnEmailCheckOperationCompleted
            End If
            ' Reuses the lazily created EmailCheck callback, so the reply reaches
            ' OnEmailCheckOperationCompleted along with the caller's userState.
            Me.InvokeAsync("EmailCheck", New Object() {EmailID}, Me.EmailCheckOperationCompleted, userState)
        End Sub
        
        Private Sub OnEmailCheckOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when EmailCheckCompleted has no handlers, so an unobserved
            ' failure goes unnoticed.
            If (Not (Me.EmailCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EmailCheckCompleted(Me, New EmailCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCountryList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCountryList() As System.Xml.XmlElement
            ' In VB, New Object(-1) {} is a zero-length array (its upper bound is -1), so the
            ' request element has no children.
            Dim results() As Object = Me.Invoke("GetCountryList", New Object(-1) {})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCountryListAsync()
            Me.GetCountryListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCountryListAsync(ByVal userState As Object)
            If (Me.GetCountryListOperationCompleted Is Nothing) Then
                Me.GetCountryListOperationCompleted = AddressOf Me.OnGetCountryListOperationCompleted
            End If
            ' Same empty argument array as the blocking call, since GetCountryList takes no
            ' parameters.
            Me.InvokeAsync("GetCountryList", New Object(-1) {}, Me.GetCountryListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCountryListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCountryListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCountryListCompleted(Me, New GetCountryListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStateList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStateList(ByVal countryid As Short) As System.Xml.XmlElement
            ' countryid travels as a Short, so the caller must keep values within -32768 to 32767
            ' before calling.
            Dim results() As Object = Me.Invoke("GetStateList", New Object() {countryid})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStateListAsync(ByVal countryid As Short)
            Me.GetStateListAsync(countryid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStateListAsync(ByVal countryid As Short, ByVal userState As Object)
            If (Me.GetStateListOperationCompleted Is Nothing) Then
                Me.GetStateListOperationCompleted = AddressOf Me.OnGetStateListOperationCompleted
            End If
            ' The Short argument is boxed into the array unchanged, so the asynchronous request
            ' matches the blocking one.
            Me.InvokeAsync("GetStateList", New Object() {countryid}, Me.GetStateListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStateListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStateListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStateListCompleted(Me, New GetStateListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSystemDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemDate() As String
            ' The date arrives as the raw string the service sends. Nothing is parsed here, so
            ' callers must parse and validate the format themselves.
            Dim results() As Object = Me.Invoke("GetSystemDate", New Object(-1) {})
            ' A reply without a value gives Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSystemDateAsync()
            Me.GetSystemDateAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSystemDateAsync(ByVal userState As Object)
            If (Me.GetSystemDateOperationCompleted Is Nothing) Then
                Me.GetSystemDateOperationCompleted = AddressOf Me.OnGetSystemDateOperationCompleted
            End If
            ' Takes no arguments, like GetCountryListAsync; only userState tells overlapping calls
            ' apart.
            Me.InvokeAsync("GetSystemDate", New Object(-1) {}, Me.GetSystemDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSystemDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemDateCompleted(Me, New GetSystemDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal ObjLogin As Login) As System.Xml.XmlElement
            ' The Login object is written by XmlSerializer as an ObjLogin element, with its
            ' EmailID and Password properties as child elements.
            Dim results() As Object = Me.Invoke("Login", New Object() {ObjLogin})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal ObjLogin As Login)
            Me.LoginAsync(ObjLogin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal ObjLogin As Login, ByVal userState As Object)
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            ' The same Login instance is serialized when the call starts. Changing it afterwards
            ' does not affect a request that has already been sent.
            Me.InvokeAsync("Login", New Object() {ObjLogin}, Me.LoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Register", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Register(ByVal ObjUserDetails As UserDetails) As Long
            ' UserDetails is serialized with both its underscore-prefixed and its plain
            ' properties, so each value reaches the service only under the names the caller
            ' actually set.
            Dim results() As Object = Me.Invoke("Register", New Object() {ObjUserDetails})
            ' As with EmailCheck, a Nothing result becomes 0 through CType.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterAsync(ByVal ObjUserDetails As UserDetails)
            Me.RegisterAsync(ObjUserDetails, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterAsync(ByVal ObjUserDetails As UserDetails, ByVal userState As Object)
            If (Me.RegisterOperationCompleted Is Nothing) Then
                Me.RegisterOperationCompleted = AddressOf Me.OnRegisterOperationCompleted
            End If
            ' Serializing a large UserDetails object happens inside the asynchronous operation,
            ' not in this call.
            Me.InvokeAsync("Register", New Object() {ObjUserDetails}, Me.RegisterOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterCompleted(Me, New RegisterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class. userState must be the same object passed to the matching
            ' Async call. A cancelled call still completes with Cancelled set, so for
            ' AccountDetails, reading Result then throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether default credentials are turned on automatically. It returns True only
        ''' for a URL whose host is localhost, compared without regard to case, on port 1024 or
        ''' higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Is compares references, so this test catches Nothing and the String.Empty instance.
            ' Any other string goes on to the Uri constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws on relative or malformed text, and the exception reaches whoever
            ' assigned Url or constructed the object.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Login
        
        ''' <summary>
        ''' Private storage behind the EmailID and Password properties. XmlSerializer writes the
        ''' public properties, not these fields.
        ''' </summary>
        Private emailIDField As String
        
        Private passwordField As String
        
        '''<remarks/>
        Public Property EmailID() As String
            Get
                Return Me.emailIDField
            End Get
            Set
                ' Stores the value as given, with no trimming or format check before it is sent.
                Me.emailIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                ' The password is held and serialized as plain text in the request body.
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserDetails
        
        ''' <summary>
        ''' Storage for the underscore-prefixed properties. It is separate from the plain-named
        ''' fields further down, so setting _Gender leaves Gender unchanged, and both are serialized
        ''' under their own element names.
        ''' </summary>
        Private _GenderField As String
        
        Private _IsMarriedField As Boolean
        
        Private _IsSubscribeField As Boolean
        
        Private _FaxNoField As String
        
        Private _CompanyNameField As String
        
        Private _DesignationField As String
        
        Private _AnniversaryDateField As String
        
        Private _DOBField As String
        
        Private _PhoneNoField As String
        
        Private _PinCodeField As String
        
        Private _LandmarkField As String
        
        Private _RegisteredFromField As String
        
        Private _RefferedByField As String
        
        Private _RefferedSourceField As String
        
        ''' <summary>
        ''' Storage for the plain-named properties. Strings stay Nothing and Booleans stay False
        ''' until they are set.
        ''' </summary>
        Private anniversaryDateField As String
        
        Private areaLocalityField As String
        
        Private cityField As String
        
        Private companyNameField As String
        
        Private countryField As String
        
        Private designationField As String
        
        Private dOBField As String
        
        Private emailIDField As String
        
        Private faxNoField As String
        
        Private firstNameField As String
        
        Private flatDoorNoField As String
        
        Private genderField As String
        
        Private isMarriedField As Boolean
        
        Private isSubscribeField As Boolean
        
        Private landmarkField As String
        
        Private lastNameField As String
        
        Private mobileNoField As String
        
        Private phoneNoField As String
        
        Private pinCodeField As String
        
        Private registeredFromField As String
        
        Private refferedByField As String
        
        Private refferedSourceField As String
        
        Private salutationField As String
        
        Private stateField As String
        
        Private streetRoadNoField As String
        
        '''<remarks/>
        Public Property _Gender() As String
            Get
                Return Me._GenderField
            End Get
            Set
                ' Plain pass-through with no validation. Any text, or Nothing, is sent as given.
                Me._GenderField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _IsMarried() As Boolean
            Get
                ' XmlSerializer always writes Boolean values, so an unset _IsMarried is sent as
                ' false rather than left out.
                Return Me._IsMarriedField
            End Get
            Set
                Me._IsMarriedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _IsSubscribe() As Boolean
            Get
                Return Me._IsSubscribeField
            End Get
            Set
                Me._IsSubscribeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _FaxNo() As String
            Get
                Return Me._FaxNoField
            End Get
            Set
                Me._FaxNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _CompanyName() As String
            Get
                Return Me._CompanyNameField
            End Get
            Set
                Me._CompanyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _Designation() As String
            Get
                Return Me._DesignationField
            End Get
            Set
                Me._DesignationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _AnniversaryDate() As String
            Get
                Return Me._AnniversaryDateField
            End Get
            Set
                ' _AnniversaryDate and _DOB hold dates as strings. No format is enforced here, so
                ' the service receives whatever text the caller set.
                Me._AnniversaryDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _DOB() As String
            Get
                Return Me._DOBField
            End Get
            Set
                Me._DOBField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _PhoneNo() As String
            Get
                Return Me._PhoneNoField
            End Get
            Set
                Me._PhoneNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _PinCode() As String
            Get
                Return Me._PinCodeField
            End Get
            Set
                Me._PinCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _Landmark() As String
            Get
                Return Me._LandmarkField
            End Get
            Set
                Me._LandmarkField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _RegisteredFrom() As String
            Get
                Return Me._RegisteredFromField
            End Get
            Set
                Me._RegisteredFromField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _RefferedBy() As String
            Get
                Return Me._RefferedByField
            End Get
            Set
                Me._RefferedByField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _RefferedSource() As String
            Get
                Return Me._RefferedSourceField
            End Get
            Set
                Me._RefferedSourceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AnniversaryDate() As String
            Get
                Return Me.anniversaryDateField
            End Get
            Set
                ' Independent of _AnniversaryDate. A caller that fills only one of the two leaves
                ' the other as Nothing.
                Me.anniversaryDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AreaLocality() As String
            Get
                Return Me.areaLocalityField
            End Get
            Set
                Me.areaLocalityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CompanyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Country() As String
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Designation() As String
            Get
                Return Me.designationField
            End Get
            Set
                Me.designationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DOB() As String
            Get
                Return Me.dOBField
            End Get
            Set
                Me.dOBField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EmailID() As String
            Get
                Return Me.emailIDField
            End Get
            Set
                ' Not linked to Login.EmailID; the two classes share no state.
                Me.emailIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FaxNo() As String
            Get
                Return Me.faxNoField
            End Get
            Set
                Me.faxNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FlatDoorNo() As String
            Get
                Return Me.flatDoorNoField
            End Get
            Set
                Me.flatDoorNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Gender() As String
            Get
                Return Me.genderField
            End Get
            Set
                Me.genderField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsMarried() As Boolean
            Get
                Return Me.isMarriedField
            End Get
            Set
                ' IsMarried and _IsMarried are independent flags, and both are always serialized,
                ' so the one left unset is sent as false.
                Me.isMarriedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsSubscribe() As Boolean
            Get
                Return Me.isSubscribeField
            End Get
            Set
                ' Like IsMarried, this is always written to the request, whether or not it was
                ' set.
                Me.isSubscribeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Landmark() As String
            Get
                Return Me.landmarkField
            End Get
            Set
                Me.landmarkField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MobileNo() As String
            Get
                Return Me.mobileNoField
            End Get
            Set
                Me.mobileNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PhoneNo() As String
            Get
                Return Me.phoneNoField
            End Get
            Set
                Me.phoneNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PinCode() As String
            Get
                Return Me.pinCodeField
            End Get
            Set
                ' PinCode is a string, so leading zeros and non-digit characters pass through
                ' unchanged.
                Me.pinCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RegisteredFrom() As String
            Get
                Return Me.registeredFromField
            End Get
            Set
                Me.registeredFromField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RefferedBy() As String
            Get
                Return Me.refferedByField
            End Get
            Set
                Me.refferedByField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RefferedSource() As String
            Get
                Return Me.refferedSourceField
            End Get
            Set
                Me.refferedSourceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Salutation() As String
            Get
                Return Me.salutationField
            End Get
            Set
                Me.salutationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property State() As String
            Get
                Return Me.stateField
            End Get
            Set
                ' State and Country are free text here, even though the service's lookup calls
                ' take a numeric country id.
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property StreetRoadNo() As String
            Get
                Return Me.streetRoadNoField
            End Get
            Set
                Me.streetRoadNoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class AccountDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the result array from the base class's InvokeCompletedEventArgs; only element 0 is
        ''' read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend, so only code in this assembly creates it, as
        ''' OnAccountDetailsOperationCompleted does.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, cancellation flag and user state that
            ' RaiseExceptionIfNecessary checks.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Throws when the call failed (the error wrapped in a TargetInvocationException)
                ' or was cancelled (an InvalidOperationException). Check Error and Cancelled
                ' before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Reached only on success. The cast yields the returned element, or Nothing if the
                ' reply carried none.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
End Namespace
