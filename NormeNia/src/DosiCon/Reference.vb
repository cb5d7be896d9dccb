' Sends SOAP RPC/literal calls for dosimeter, employee, company, address, article and order
' operations to the endpoint URL read from the application settings. Each remote operation has
' three parts. A blocking function passes the operation name and an ordered argument array to the
' base Invoke and casts the first result. A pair of Async methods starts InvokeAsync with a
' completion callback cached in a field. A private handler turns the InvokeCompletedEventArgs into
' that operation's typed Completed event. The only state shared across calls is those cached
' callbacks plus a flag, kept in step by the constructor and the shadowed Url and
' UseDefaultCredentials properties, that records whether the credential mode was chosen by a
' caller.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DosiCon
    
    ''' <summary>
    ''' The binding name and namespace must match the server's SOAP binding for requests to be
    ''' accepted. Each XmlInclude lets the XmlSerializer handle the listed DTO and abstract response
    ''' types where a base type is declared, so a new derived type that travels polymorphically
    ''' needs its own XmlInclude entry here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="GkSstServerBinding", [Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(longKeyPageableDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(abstractDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(abstractResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(abstractResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(abstractInputDTO))>  _
    Public Class GkSstServerService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for assignDosimetersInListAsync, bound to
        ''' OnassignDosimetersInListOperationCompleted; it stays Nothing until the first
        ''' asynchronous call creates it and is then reused by every later call.
        ''' </summary>
        Private assignDosimetersInListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for canSwitchDosimetersAsync; created on first use and kept
        ''' for the lifetime of the proxy instance.
        ''' </summary>
        Private canSwitchDosimetersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback that routes finished createEmployeeList requests to
        ''' OncreateEmployeeListOperationCompleted; Nothing until the first asynchronous call.
        ''' </summary>
        Private createEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for createSingleEmployeeAsync; lazily assigned the first time that
        ''' method runs.
        ''' </summary>
        Private createSingleEmployeeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for deleteCompanyBillingAddressAsync, created on demand and
        ''' reused afterwards.
        ''' </summary>
        Private deleteCompanyBillingAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for deleteCompanyResultAddressAsync, created on demand and
        ''' reused afterwards.
        ''' </summary>
        Private deleteCompanyResultAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for deleteCompanyShippingAddressAsync, created on demand and
        ''' reused afterwards.
        ''' </summary>
        Private deleteCompanyShippingAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback that leads finished deleteEmployee requests to
        ''' OndeleteEmployeeOperationCompleted.
        ''' </summary>
        Private deleteEmployeeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getAvailabeCompanyListAsync; Nothing until that method is
        ''' first called.
        ''' </summary>
        Private getAvailabeCompanyListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getAvailableArticleListAsync; Nothing until that method
        ''' is first called.
        ''' </summary>
        Private getAvailableArticleListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getAvailableDosimeterListAsync, set once and reused.
        ''' </summary>
        Private getAvailableDosimeterListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getAvailableDosimeterListByCompanyAsync, set once and
        ''' reused.
        ''' </summary>
        Private getAvailableDosimeterListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getCitizenshipListAsync, set on the first asynchronous
        ''' call.
        ''' </summary>
        Private getCitizenshipListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getCurrentOrderedArticlesAsync, set on the first
        ''' asynchronous call.
        ''' </summary>
        Private getCurrentOrderedArticlesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getCurrentOrderedDosimeterAsync, set on the first
        ''' asynchronous call.
        ''' </summary>
        Private getCurrentOrderedDosimeterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getDeletableEmployeeListAsync; lazily created.
        ''' </summary>
        Private getDeletableEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getDeletableEmployeeListByCompanyAsync; lazily created.
        ''' </summary>
        Private getDeletableEmployeeListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getDosimeterDataAsync; lazily created.
        ''' </summary>
        Private getDosimeterDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getDosimeterStateListAsync; lazily created.
        ''' </summary>
        Private getDosimeterStateListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getEmployeeListAsync, shared by all its asynchronous
        ''' calls once created.
        ''' </summary>
        Private getEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getEmployeeListByCompanyAsync, shared by all its
        ''' asynchronous calls once created.
        ''' </summary>
        Private getEmployeeListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getEnvironmentAsync, shared by all its asynchronous calls
        ''' once created.
        ''' </summary>
        Private getEnvironmentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedAvailableDosimeterListByCompanyAsync; Nothing
        ''' until first use.
        ''' </summary>
        Private getModifiedAvailableDosimeterListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedCompanyListAsync; Nothing until first use.
        ''' </summary>
        Private getModifiedCompanyListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedEmployeeListAsync; Nothing until first use.
        ''' </summary>
        Private getModifiedEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedEmployeeListByCompanyAsync; Nothing until
        ''' first use.
        ''' </summary>
        Private getModifiedEmployeeListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedShippedDosimeterAsync, created once and
        ''' reused.
        ''' </summary>
        Private getModifiedShippedDosimeterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getModifiedShippedDosimeterListByCompanyAsync, created
        ''' once and reused.
        ''' </summary>
        Private getModifiedShippedDosimeterListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getNuclideListAsync, created once and reused.
        ''' </summary>
        Private getNuclideListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getResultListAsync, created once and reused.
        ''' </summary>
        Private getResultListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getResultListByCompanyAsync, created once and reused.
        ''' </summary>
        Private getResultListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getShippedDosimeterListAsync; assigned lazily.
        ''' </summary>
        Private getShippedDosimeterListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getShippedDosimeterListByCompanyAsync; assigned lazily.
        ''' </summary>
        Private getShippedDosimeterListByCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getShippedOrderListAsync; assigned lazily.
        ''' </summary>
        Private getShippedOrderListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getSingleCompanyDataAsync; assigned lazily.
        ''' </summary>
        Private getSingleCompanyDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getSingleDosimeterStateAsync; assigned lazily.
        ''' </summary>
        Private getSingleDosimeterStateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getSingleEmployeeDataAsync; assigned lazily.
        ''' </summary>
        Private getSingleEmployeeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for getVersionAsync; Nothing until first used.
        ''' </summary>
        Private getVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for isEmployeeDeletableAsync; Nothing until first used.
        ''' </summary>
        Private isEmployeeDeletableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for isServerRunnningAsync; Nothing until first used.
        ''' </summary>
        Private isServerRunnningOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for markDosimetersInListAsLostAsync; Nothing until first
        ''' used.
        ''' </summary>
        Private markDosimetersInListAsLostOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateCompanyBillingAddressAsync, created on the first
        ''' asynchronous call.
        ''' </summary>
        Private updateCompanyBillingAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateCompanyDataAsync, created on the first asynchronous
        ''' call.
        ''' </summary>
        Private updateCompanyDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateCompanyMainAddressAsync, created on the first
        ''' asynchronous call.
        ''' </summary>
        Private updateCompanyMainAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateCompanyResultAddressAsync, created on the first
        ''' asynchronous call.
        ''' </summary>
        Private updateCompanyResultAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateCompanyShippingAddressAsync, created on the first
        ''' asynchronous call.
        ''' </summary>
        Private updateCompanyShippingAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateDosimeterOrderDataAsync, reused after creation.
        ''' </summary>
        Private updateDosimeterOrderDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateEmployeeListAsync, reused after creation.
        ''' </summary>
        Private updateEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateOrderedArticleDataAsync, reused after creation.
        ''' </summary>
        Private updateOrderedArticleDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for updateSingleEmployeeDataAsync, reused after creation.
        ''' </summary>
        Private updateSingleEmployeeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential mode counts as chosen, either by a caller through the shadowed
        ''' UseDefaultCredentials setter or by the constructor for a non-local settings URL. While
        ''' it is False, the Url setter may switch default credentials off when the endpoint moves
        ''' from a local URL to a non-local one.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Visual Basic requires the base constructor call to be the first statement, so the
            ' base protocol object is fully set up before this constructor touches Url or
            ' credentials.
            MyBase.New
            ' This assignment runs through the shadowed Url setter below rather than straight into
            ' the base. The flag still holds its Boolean default False here, so whether the setter
            ' clears default credentials depends only on whether the previous base URL and the
            ' settings URL count as local.
            Me.Url = Global.NormeNia.My.MySettings.Default.JALSANIXDosiCon_DosiCon_GkSstServerService
            ' A settings URL counts as local only when its host is localhost and its port is 1024
            ' or higher, as decided by IsLocalFileSystemWebService. For such an endpoint, the
            ' process's default credentials are sent automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed property, whose setter also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect.
                Me.UseDefaultCredentials = true
                ' This must follow the line above, because it undoes the True that setter just
                ' wrote. The choice then counts as automatic, so a later Url change to a non-local
                ' host can still switch default credentials off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local settings URL the flag is raised at once, so the Url setter never
                ' alters the credential mode later and UseDefaultCredentials keeps whatever value
                ' the base class holds.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, rather than overrides, the base Url. The credential check therefore runs only
        ''' when the proxy is reached through a GkSstServerService reference, while code holding it
        ''' as SoapHttpClientProtocol writes the base property directly and skips the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' base URL is local, no caller set credentials explicitly, and the new value is
                ' not local. Example: constructed with a localhost URL on port 8080 (credentials
                ' on, flag False), then set to another host, credentials go off; set instead to
                ' localhost on port 9090, they stay on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the explicit flag stays False and
                    ' later switches remain automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check must read the
                ' old URL through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment is remembered as an explicit
        ''' choice, which stops the Url setter from overriding it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set, the flag is never cleared outside the constructor's local branch, so
                ' every later Url change leaves the caller's credential choice in place.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event assignDosimetersInListCompleted As assignDosimetersInListCompletedEventHandler
        
        '''<remarks/>
        Public Event canSwitchDosimetersCompleted As canSwitchDosimetersCompletedEventHandler
        
        '''<remarks/>
        Public Event createEmployeeListCompleted As createEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event createSingleEmployeeCompleted As createSingleEmployeeCompletedEventHandler
        
        '''<remarks/>
        Public Event deleteCompanyBillingAddressCompleted As deleteCompanyBillingAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event deleteCompanyResultAddressCompleted As deleteCompanyResultAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event deleteCompanyShippingAddressCompleted As deleteCompanyShippingAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event deleteEmployeeCompleted As deleteEmployeeCompletedEventHandler
        
        '''<remarks/>
        Public Event getAvailabeCompanyListCompleted As getAvailabeCompanyListCompletedEventHandler
        
        '''<remarks/>
        Public Event getAvailableArticleListCompleted As getAvailableArticleListCompletedEventHandler
        
        '''<remarks/>
        Public Event getAvailableDosimeterListCompleted As getAvailableDosimeterListCompletedEventHandler
        
        '''<remarks/>
        Public Event getAvailableDosimeterListByCompanyCompleted As getAvailableDosimeterListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getCitizenshipListCompleted As getCitizenshipListCompletedEventHandler
        
        '''<remarks/>
        Public Event getCurrentOrderedArticlesCompleted As getCurrentOrderedArticlesCompletedEventHandler
        
        '''<remarks/>
        Public Event getCurrentOrderedDosimeterCompleted As getCurrentOrderedDosimeterCompletedEventHandler
        
        '''<remarks/>
        Public Event getDeletableEmployeeListCompleted As getDeletableEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event getDeletableEmployeeListByCompanyCompleted As getDeletableEmployeeListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getDosimeterDataCompleted As getDosimeterDataCompletedEventHandler
        
        '''<remarks/>
        Public Event getDosimeterStateListCompleted As getDosimeterStateListCompletedEventHandler
        
        '''<remarks/>
        Public Event getEmployeeListCompleted As getEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event getEmployeeListByCompanyCompleted As getEmployeeListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getEnvironmentCompleted As getEnvironmentCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedAvailableDosimeterListByCompanyCompleted As getModifiedAvailableDosimeterListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedCompanyListCompleted As getModifiedCompanyListCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedEmployeeListCompleted As getModifiedEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedEmployeeListByCompanyCompleted As getModifiedEmployeeListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedShippedDosimeterCompleted As getModifiedShippedDosimeterCompletedEventHandler
        
        '''<remarks/>
        Public Event getModifiedShippedDosimeterListByCompanyCompleted As getModifiedShippedDosimeterListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getNuclideListCompleted As getNuclideListCompletedEventHandler
        
        '''<remarks/>
        Public Event getResultListCompleted As getResultListCompletedEventHandler
        
        '''<remarks/>
        Public Event getResultListByCompanyCompleted As getResultListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getShippedDosimeterListCompleted As getShippedDosimeterListCompletedEventHandler
        
        '''<remarks/>
        Public Event getShippedDosimeterListByCompanyCompleted As getShippedDosimeterListByCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event getShippedOrderListCompleted As getShippedOrderListCompletedEventHandler
        
        '''<remarks/>
        Public Event getSingleCompanyDataCompleted As getSingleCompanyDataCompletedEventHandler
        
        '''<remarks/>
        Public Event getSingleDosimeterStateCompleted As getSingleDosimeterStateCompletedEventHandler
        
        '''<remarks/>
        Public Event getSingleEmployeeDataCompleted As getSingleEmployeeDataCompletedEventHandler
        
        '''<remarks/>
        Public Event getVersionCompleted As getVersionCompletedEventHandler
        
        '''<remarks/>
        Public Event isEmployeeDeletableCompleted As isEmployeeDeletableCompletedEventHandler
        
        '''<remarks/>
        Public Event isServerRunnningCompleted As isServerRunnningCompletedEventHandler
        
        '''<remarks/>
        Public Event markDosimetersInListAsLostCompleted As markDosimetersInListAsLostCompletedEventHandler
        
        '''<remarks/>
        Public Event updateCompanyBillingAddressCompleted As updateCompanyBillingAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event updateCompanyDataCompleted As updateCompanyDataCompletedEventHandler
        
        '''<remarks/>
        Public Event updateCompanyMainAddressCompleted As updateCompanyMainAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event updateCompanyResultAddressCompleted As updateCompanyResultAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event updateCompanyShippingAddressCompleted As updateCompanyShippingAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event updateDosimeterOrderDataCompleted As updateDosimeterOrderDataCompletedEventHandler
        
        '''<remarks/>
        Public Event updateEmployeeListCompleted As updateEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event updateOrderedArticleDataCompleted As updateOrderedArticleDataCompletedEventHandler
        
        '''<remarks/>
        Public Event updateSingleEmployeeDataCompleted As updateSingleEmployeeDataCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function assignDosimetersInList(<System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal assignmentDataList() As assignmentDTO) As <System.Xml.Serialization.XmlArrayAttribute("assignmentResponseDataList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> assignmentResponse()
            ' The string must match the server's operation name exactly, and arguments go in
            ' declared parameter order. The attributes above name each request item 'dataList' and
            ' the response array 'assignmentResponseDataList', which must agree with the server's
            ' schema. Invoke blocks until the reply arrives and throws a SoapException when the
            ' server returns a fault.
            Dim results() As Object = Me.Invoke("assignDosimetersInList", New Object() {assignmentDataList})
            ' The deserialized return value is element 0 of the results array; the cast expects an
            ' assignmentResponse array or Nothing.
            Return CType(results(0),assignmentResponse())
        End Function
        
        '''<remarks/>
        Public Overloads Sub assignDosimetersInListAsync(ByVal assignmentDataList() As assignmentDTO)
            ' Without a userState, Nothing is passed, so the completed event cannot tell this call
            ' apart from others by UserState.
            Me.assignDosimetersInListAsync(assignmentDataList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub assignDosimetersInListAsync(ByVal assignmentDataList() As assignmentDTO, ByVal userState As Object)
            If (Me.assignDosimetersInListOperationCompleted Is Nothing) Then
                ' The delegate is created once and stored, so every later asynchronous call reuses
                ' the same instance instead of allocating a new one.
                Me.assignDosimetersInListOperationCompleted = AddressOf Me.OnassignDosimetersInListOperationCompleted
            End If
            ' Returns immediately; the base class sends the request in the background and later
            ' invokes the cached callback with an InvokeCompletedEventArgs carrying results,
            ' error, cancellation and the untouched userState.
            Me.InvokeAsync("assignDosimetersInList", New Object() {assignmentDataList}, Me.assignDosimetersInListOperationCompleted, userState)
        End Sub
        
        Private Sub OnassignDosimetersInListOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field that Visual Basic declares for it is Nothing when
            ' no handler is attached, and then nothing is raised, so the outcome, including any
            ' error, is not reported anywhere else.
            If (Not (Me.assignDosimetersInListCompletedEvent) Is Nothing) Then
                ' The callback receives its single argument as Object; InvokeAsync supplies an
                ' InvokeCompletedEventArgs, which this cast restores.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' args; handlers should check Error and Cancelled before reading the result.
                RaiseEvent assignDosimetersInListCompleted(Me, New assignDosimetersInListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function canSwitchDosimeters(ByVal sourceCompanyId As companyIdentifier, ByVal targetCompanyId As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("canSwitchDosimeters")> Boolean
            ' The two company identifiers travel in the order source then target; swapping the
            ' arguments asks the server the reverse question. The reply element is named
            ' 'canSwitchDosimeters'.
            Dim results() As Object = Me.Invoke("canSwitchDosimeters", New Object() {sourceCompanyId, targetCompanyId})
            ' The first result is unboxed to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub canSwitchDosimetersAsync(ByVal sourceCompanyId As companyIdentifier, ByVal targetCompanyId As companyIdentifier)
            ' This forwards with a Nothing userState to the three-argument overload, which holds
            ' the real logic.
            Me.canSwitchDosimetersAsync(sourceCompanyId, targetCompanyId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub canSwitchDosimetersAsync(ByVal sourceCompanyId As companyIdentifier, ByVal targetCompanyId As companyIdentifier, ByVal userState As Object)
            If (Me.canSwitchDosimetersOperationCompleted Is Nothing) Then
                ' The handler is bound on the first asynchronous call only; until then the field
                ' is Nothing.
                Me.canSwitchDosimetersOperationCompleted = AddressOf Me.OncanSwitchDosimetersOperationCompleted
            End If
            ' Both identifiers are packed into the argument array in the same order as the
            ' blocking version, so the two paths send identical requests.
            Me.InvokeAsync("canSwitchDosimeters", New Object() {sourceCompanyId, targetCompanyId}, Me.canSwitchDosimetersOperationCompleted, userState)
        End Sub
        
        Private Sub OncanSwitchDosimetersOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completed reply is ignored.
            If (Not (Me.canSwitchDosimetersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the untyped Results array that the base class produced for
                ' this reply.
                RaiseEvent canSwitchDosimetersCompleted(Me, New canSwitchDosimetersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function createEmployeeList(<System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal createDataList() As employeeCreateDTO) As <System.Xml.Serialization.XmlArrayAttribute("createEmployeeResponseList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> employeeCreateResponse()
            ' The whole array is sent in one request, and each element is serialized as an
            ' unqualified 'dataList' item. The reply array element is named
            ' 'createEmployeeResponseList'.
            Dim results() As Object = Me.Invoke("createEmployeeList", New Object() {createDataList})
            ' Element 0 holds the deserialized employeeCreateResponse array; how it lines up with
            ' the request items is decided by the server.
            Return CType(results(0),employeeCreateResponse())
        End Function
        
        '''<remarks/>
        Public Overloads Sub createEmployeeListAsync(ByVal createDataList() As employeeCreateDTO)
            ' This delegates with userState Nothing, as all the short Async overloads in this
            ' class do.
            Me.createEmployeeListAsync(createDataList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub createEmployeeListAsync(ByVal createDataList() As employeeCreateDTO, ByVal userState As Object)
            If (Me.createEmployeeListOperationCompleted Is Nothing) Then
                Me.createEmployeeListOperationCompleted = AddressOf Me.OncreateEmployeeListOperationCompleted
            End If
            ' The array reference is placed inside the argument array as its only item rather than
            ' being spread out, so the server receives one list parameter.
            Me.InvokeAsync("createEmployeeList", New Object() {createDataList}, Me.createEmployeeListOperationCompleted, userState)
        End Sub
        
        Private Sub OncreateEmployeeListOperationCompleted(ByVal arg As Object)
            ' No handlers means no event and no other place where the result appears.
            If (Not (Me.createEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the callback that InvokeAsync posts when the call ends, whether
                ' it succeeded, failed or was cancelled.
                RaiseEvent createEmployeeListCompleted(Me, New createEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function createSingleEmployee(ByVal createData As employeeCreateDTO) As <System.Xml.Serialization.XmlElementAttribute("createEmployeeResponse")> employeeCreateResponse
            ' A single employeeCreateDTO is sent; the reply element is named
            ' 'createEmployeeResponse', in contrast to the list form of createEmployeeList.
            Dim results() As Object = Me.Invoke("createSingleEmployee", New Object() {createData})
            ' The cast expects one employeeCreateResponse rather than an array.
            Return CType(results(0),employeeCreateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub createSingleEmployeeAsync(ByVal createData As employeeCreateDTO)
            Me.createSingleEmployeeAsync(createData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub createSingleEmployeeAsync(ByVal createData As employeeCreateDTO, ByVal userState As Object)
            If (Me.createSingleEmployeeOperationCompleted Is Nothing) Then
                ' The callback is created lazily, so a proxy that never runs this operation
                ' asynchronously never allocates it.
                Me.createSingleEmployeeOperationCompleted = AddressOf Me.OncreateSingleEmployeeOperationCompleted
            End If
            ' userState comes back unchanged in the completed event and is also the key that
            ' CancelAsync uses to find this call.
            Me.InvokeAsync("createSingleEmployee", New Object() {createData}, Me.createSingleEmployeeOperationCompleted, userState)
        End Sub
        
        Private Sub OncreateSingleEmployeeOperationCompleted(ByVal arg As Object)
            If (Not (Me.createSingleEmployeeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Each operation has its own args type, so a handler needs no cast for the result.
                RaiseEvent createSingleEmployeeCompleted(Me, New createSingleEmployeeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function deleteCompanyBillingAddress(ByVal companyId As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Only the company identifier is sent. The reply element is
            ' 'updateCompanyAddressResponse', the same name the update-address operations use, so
            ' every address operation deserializes into companyAddressUpdateResponse.
            Dim results() As Object = Me.Invoke("deleteCompanyBillingAddress", New Object() {companyId})
            ' The first result is cast to the shared companyAddressUpdateResponse type.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyBillingAddressAsync(ByVal companyId As companyIdentifier)
            Me.deleteCompanyBillingAddressAsync(companyId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyBillingAddressAsync(ByVal companyId As companyIdentifier, ByVal userState As Object)
            If (Me.deleteCompanyBillingAddressOperationCompleted Is Nothing) Then
                Me.deleteCompanyBillingAddressOperationCompleted = AddressOf Me.OndeleteCompanyBillingAddressOperationCompleted
            End If
            ' The request carries the single companyId; results come back through
            ' OndeleteCompanyBillingAddressOperationCompleted.
            Me.InvokeAsync("deleteCompanyBillingAddress", New Object() {companyId}, Me.deleteCompanyBillingAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OndeleteCompanyBillingAddressOperationCompleted(ByVal arg As Object)
            ' The handler checks for subscribers before building the args object, so an unobserved
            ' call costs no extra allocation.
            If (Not (Me.deleteCompanyBillingAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the base call's outcome in the typed deleteCompanyBillingAddress args.
                RaiseEvent deleteCompanyBillingAddressCompleted(Me, New deleteCompanyBillingAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function deleteCompanyResultAddress(ByVal companyId As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Same request shape and reply element as deleteCompanyBillingAddress; only the
            ' operation name differs, so that string decides which address the server removes.
            Dim results() As Object = Me.Invoke("deleteCompanyResultAddress", New Object() {companyId})
            ' Cast to the shared companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyResultAddressAsync(ByVal companyId As companyIdentifier)
            Me.deleteCompanyResultAddressAsync(companyId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyResultAddressAsync(ByVal companyId As companyIdentifier, ByVal userState As Object)
            If (Me.deleteCompanyResultAddressOperationCompleted Is Nothing) Then
                Me.deleteCompanyResultAddressOperationCompleted = AddressOf Me.OndeleteCompanyResultAddressOperationCompleted
            End If
            ' Started in the background with the lazily created callback; userState is returned
            ' unchanged.
            Me.InvokeAsync("deleteCompanyResultAddress", New Object() {companyId}, Me.deleteCompanyResultAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OndeleteCompanyResultAddressOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.deleteCompanyResultAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in the typed deleteCompanyResultAddress args.
                RaiseEvent deleteCompanyResultAddressCompleted(Me, New deleteCompanyResultAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function deleteCompanyShippingAddress(ByVal companyId As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Like the other delete-address operations, only the operation name changes between
            ' them; the companyId and the 'updateCompanyAddressResponse' reply element are the
            ' same.
            Dim results() As Object = Me.Invoke("deleteCompanyShippingAddress", New Object() {companyId})
            ' Cast to the shared companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyShippingAddressAsync(ByVal companyId As companyIdentifier)
            Me.deleteCompanyShippingAddressAsync(companyId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub deleteCompanyShippingAddressAsync(ByVal companyId As companyIdentifier, ByVal userState As Object)
            If (Me.deleteCompanyShippingAddressOperationCompleted Is Nothing) Then
                Me.deleteCompanyShippingAddressOperationCompleted = AddressOf Me.OndeleteCompanyShippingAddressOperationCompleted
            End If
            ' Asynchronous counterpart of the call above, with identical arguments.
            Me.InvokeAsync("deleteCompanyShippingAddress", New Object() {companyId}, Me.deleteCompanyShippingAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OndeleteCompanyShippingAddressOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event is raised.
            If (Not (Me.deleteCompanyShippingAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in the typed deleteCompanyShippingAddress args.
                RaiseEvent deleteCompanyShippingAddressCompleted(Me, New deleteCompanyShippingAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function deleteEmployee(ByVal employeeId As employeeIdentifier) As <System.Xml.Serialization.XmlElementAttribute("deleteEmployeeResponse")> employeeDeleteResponse
            ' The employee identifier is sent as the only parameter; the reply element is
            ' 'deleteEmployeeResponse'.
            Dim results() As Object = Me.Invoke("deleteEmployee", New Object() {employeeId})
            ' The first result is cast to employeeDeleteResponse.
            Return CType(results(0),employeeDeleteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub deleteEmployeeAsync(ByVal employeeId As employeeIdentifier)
            ' Forwards with a Nothing userState.
            Me.deleteEmployeeAsync(employeeId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub deleteEmployeeAsync(ByVal employeeId As employeeIdentifier, ByVal userState As Object)
            If (Me.deleteEmployeeOperationCompleted Is Nothing) Then
                Me.deleteEmployeeOperationCompleted = AddressOf Me.OndeleteEmployeeOperationCompleted
            End If
            ' Sent in the background; the outcome arrives through
            ' OndeleteEmployeeOperationCompleted.
            Me.InvokeAsync("deleteEmployee", New Object() {employeeId}, Me.deleteEmployeeOperationCompleted, userState)
        End Sub
        
        Private Sub OndeleteEmployeeOperationCompleted(ByVal arg As Object)
            If (Not (Me.deleteEmployeeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the outcome on to deleteEmployeeCompleted subscribers.
                RaiseEvent deleteEmployeeCompleted(Me, New deleteEmployeeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getAvailabeCompanyList() As <System.Xml.Serialization.XmlArrayAttribute("companyList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> companyDTO()
            ' New Object(-1) {} is a zero-length array, since Visual Basic array bounds give the
            ' upper index, so the request carries no parameter elements. The reply is read from a
            ' 'companyList' array of 'dataList' items.
            Dim results() As Object = Me.Invoke("getAvailabeCompanyList", New Object(-1) {})
            ' Element 0 is the companyDTO array.
            Return CType(results(0),companyDTO())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAvailabeCompanyListAsync()
            ' The parameterless form still reaches the userState overload, passing Nothing.
            Me.getAvailabeCompanyListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAvailabeCompanyListAsync(ByVal userState As Object)
            If (Me.getAvailabeCompanyListOperationCompleted Is Nothing) Then
                Me.getAvailabeCompanyListOperationCompleted = AddressOf Me.OngetAvailabeCompanyListOperationCompleted
            End If
            ' The empty argument array matches the blocking call, so both paths send the same
            ' parameterless request.
            Me.InvokeAsync("getAvailabeCompanyList", New Object(-1) {}, Me.getAvailabeCompanyListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAvailabeCompanyListOperationCompleted(ByVal arg As Object)
            ' No event is raised without a handler.
            If (Not (Me.getAvailabeCompanyListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the typed args for getAvailabeCompanyList.
                RaiseEvent getAvailabeCompanyListCompleted(Me, New getAvailabeCompanyListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getAvailableArticleList() As <System.Xml.Serialization.XmlArrayAttribute("availableArticleList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> availableArticleDTO()
            ' No parameters are sent, as shown by the zero-length array. The reply is read as an
            ' 'availableArticleList' array of 'dataList' items.
            Dim results() As Object = Me.Invoke("getAvailableArticleList", New Object(-1) {})
            ' The cast expects an availableArticleDTO array.
            Return CType(results(0),availableArticleDTO())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAvailableArticleListAsync()
            Me.getAvailableArticleListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAvailableArticleListAsync(ByVal userState As Object)
            If (Me.getAvailableArticleListOperationCompleted Is Nothing) Then
                Me.getAvailableArticleListOperationCompleted = AddressOf Me.OngetAvailableArticleListOperationCompleted
            End If
            ' Parameterless asynchronous request; completion goes through the cached callback.
            Me.InvokeAsync("getAvailableArticleList", New Object(-1) {}, Me.getAvailableArticleListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAvailableArticleListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAvailableArticleListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args for getAvailableArticleList are raised to subscribers.
                RaiseEvent getAvailableArticleListCompleted(Me, New getAvailableArticleListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getAvailableDosimeterList(ByVal dosimeterStartId As Long) As <System.Xml.Serialization.XmlElementAttribute("availableDosimeterList")> availableDosimeterList
            ' dosimeterStartId is boxed into the argument array and written as a 64-bit integer.
            ' The proxy passes it unchanged, and the server decides which dosimeters the reply
            ' covers.
            Dim results() As Object = Me.Invoke("getAvailableDosimeterList", New Object() {dosimeterStartId})
            ' The reply is a single availableDosimeterList object rather than an array.
            Return CType(results(0),availableDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAvailableDosimeterListAsync(ByVal dosimeterStartId As Long)
            ' Forwards with a Nothing userState.
            Me.getAvailableDosimeterListAsync(dosimeterStartId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAvailableDosimeterListAsync(ByVal dosimeterStartId As Long, ByVal userState As Object)
            If (Me.getAvailableDosimeterListOperationCompleted Is Nothing) Then
                Me.getAvailableDosimeterListOperationCompleted = AddressOf Me.OngetAvailableDosimeterListOperationCompleted
            End If
            ' The same single-Long argument as the blocking form, sent in the background.
            Me.InvokeAsync("getAvailableDosimeterList", New Object() {dosimeterStartId}, Me.getAvailableDosimeterListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAvailableDosimeterListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAvailableDosimeterListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the typed args for getAvailableDosimeterList.
                RaiseEvent getAvailableDosimeterListCompleted(Me, New getAvailableDosimeterListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getAvailableDosimeterListByCompany(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("availableDosimeterList")> availableDosimeterList
            ' The argument order is start id first, then companyIdentifier, matching the parameter
            ' order the server expects.
            Dim results() As Object = Me.Invoke("getAvailableDosimeterListByCompany", New Object() {dosimeterStartId, companyIdentifier})
            ' Cast to availableDosimeterList, the same type as the variant without a company.
            Return CType(results(0),availableDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAvailableDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier)
            ' This delegates with Nothing as userState.
            Me.getAvailableDosimeterListByCompanyAsync(dosimeterStartId, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAvailableDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getAvailableDosimeterListByCompanyOperationCompleted Is Nothing) Then
                Me.getAvailableDosimeterListByCompanyOperationCompleted = AddressOf Me.OngetAvailableDosimeterListByCompanyOperationCompleted
            End If
            ' Both arguments keep the blocking call's order.
            Me.InvokeAsync("getAvailableDosimeterListByCompany", New Object() {dosimeterStartId, companyIdentifier}, Me.getAvailableDosimeterListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAvailableDosimeterListByCompanyOperationCompleted(ByVal arg As Object)
            ' No handler means no event.
            If (Not (Me.getAvailableDosimeterListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in the typed getAvailableDosimeterListByCompany args.
                RaiseEvent getAvailableDosimeterListByCompanyCompleted(Me, New getAvailableDosimeterListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getCitizenshipList() As <System.Xml.Serialization.XmlArrayAttribute("citizenshipList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> citizenshipDTO()
            ' Parameterless request; the reply is a 'citizenshipList' array of 'dataList' items.
            Dim results() As Object = Me.Invoke("getCitizenshipList", New Object(-1) {})
            ' Cast to a citizenshipDTO array.
            Return CType(results(0),citizenshipDTO())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCitizenshipListAsync()
            Me.getCitizenshipListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCitizenshipListAsync(ByVal userState As Object)
            If (Me.getCitizenshipListOperationCompleted Is Nothing) Then
                Me.getCitizenshipListOperationCompleted = AddressOf Me.OngetCitizenshipListOperationCompleted
            End If
            ' Zero-length argument array, as in the blocking form.
            Me.InvokeAsync("getCitizenshipList", New Object(-1) {}, Me.getCitizenshipListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCitizenshipListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCitizenshipListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args for getCitizenshipList are raised to subscribers.
                RaiseEvent getCitizenshipListCompleted(Me, New getCitizenshipListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getCurrentOrderedArticles(ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("orderedArticleList")> orderedArticleList
            ' Sends only the company identifier; the reply element is 'orderedArticleList'.
            Dim results() As Object = Me.Invoke("getCurrentOrderedArticles", New Object() {companyIdentifier})
            ' The reply is one orderedArticleList object.
            Return CType(results(0),orderedArticleList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCurrentOrderedArticlesAsync(ByVal companyIdentifier As companyIdentifier)
            Me.getCurrentOrderedArticlesAsync(companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCurrentOrderedArticlesAsync(ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getCurrentOrderedArticlesOperationCompleted Is Nothing) Then
                Me.getCurrentOrderedArticlesOperationCompleted = AddressOf Me.OngetCurrentOrderedArticlesOperationCompleted
            End If
            ' Sent in the background with the cached callback and the caller's userState.
            Me.InvokeAsync("getCurrentOrderedArticles", New Object() {companyIdentifier}, Me.getCurrentOrderedArticlesOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCurrentOrderedArticlesOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCurrentOrderedArticlesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getCurrentOrderedArticlesCompleted with the wrapped outcome.
                RaiseEvent getCurrentOrderedArticlesCompleted(Me, New getCurrentOrderedArticlesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getCurrentOrderedDosimeter(ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("orderedDosimeterList")> dosimeterOrderList
            ' The reply element is 'orderedDosimeterList', but it deserializes into the
            ' dosimeterOrderList type named in the signature; the element name, not the type name,
            ' must match the server.
            Dim results() As Object = Me.Invoke("getCurrentOrderedDosimeter", New Object() {companyIdentifier})
            ' Cast to dosimeterOrderList.
            Return CType(results(0),dosimeterOrderList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCurrentOrderedDosimeterAsync(ByVal companyIdentifier As companyIdentifier)
            Me.getCurrentOrderedDosimeterAsync(companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCurrentOrderedDosimeterAsync(ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getCurrentOrderedDosimeterOperationCompleted Is Nothing) Then
                Me.getCurrentOrderedDosimeterOperationCompleted = AddressOf Me.OngetCurrentOrderedDosimeterOperationCompleted
            End If
            ' Asynchronous form with the same single companyIdentifier.
            Me.InvokeAsync("getCurrentOrderedDosimeter", New Object() {companyIdentifier}, Me.getCurrentOrderedDosimeterOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCurrentOrderedDosimeterOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCurrentOrderedDosimeterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getCurrentOrderedDosimeterCompleted with the wrapped outcome.
                RaiseEvent getCurrentOrderedDosimeterCompleted(Me, New getCurrentOrderedDosimeterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getDeletableEmployeeList(ByVal employeeStartId As Long) As <System.Xml.Serialization.XmlElementAttribute("employeeIdList")> employeeIdentifierList
            ' The employee start id goes out as a 64-bit integer. The reply element
            ' 'employeeIdList' maps to employeeIdentifierList, which carries identifiers rather
            ' than full employee records.
            Dim results() As Object = Me.Invoke("getDeletableEmployeeList", New Object() {employeeStartId})
            ' Cast to employeeIdentifierList.
            Return CType(results(0),employeeIdentifierList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getDeletableEmployeeListAsync(ByVal employeeStartId As Long)
            Me.getDeletableEmployeeListAsync(employeeStartId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getDeletableEmployeeListAsync(ByVal employeeStartId As Long, ByVal userState As Object)
            If (Me.getDeletableEmployeeListOperationCompleted Is Nothing) Then
                Me.getDeletableEmployeeListOperationCompleted = AddressOf Me.OngetDeletableEmployeeListOperationCompleted
            End If
            ' Asynchronous form with the same single Long.
            Me.InvokeAsync("getDeletableEmployeeList", New Object() {employeeStartId}, Me.getDeletableEmployeeListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetDeletableEmployeeListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getDeletableEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args for getDeletableEmployeeList.
                RaiseEvent getDeletableEmployeeListCompleted(Me, New getDeletableEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getDeletableEmployeeListByCompany(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("employeeIdList")> employeeIdentifierList
            ' Start id first, then company, mirroring getDeletableEmployeeList with an added
            ' company filter argument.
            Dim results() As Object = Me.Invoke("getDeletableEmployeeListByCompany", New Object() {employeeStartId, companyIdentifier})
            ' Cast to the same employeeIdentifierList type.
            Return CType(results(0),employeeIdentifierList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getDeletableEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier)
            Me.getDeletableEmployeeListByCompanyAsync(employeeStartId, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getDeletableEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getDeletableEmployeeListByCompanyOperationCompleted Is Nothing) Then
                Me.getDeletableEmployeeListByCompanyOperationCompleted = AddressOf Me.OngetDeletableEmployeeListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getDeletableEmployeeListByCompany", New Object() {employeeStartId, companyIdentifier}, Me.getDeletableEmployeeListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetDeletableEmployeeListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getDeletableEmployeeListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args for getDeletableEmployeeListByCompany.
                RaiseEvent getDeletableEmployeeListByCompanyCompleted(Me, New getDeletableEmployeeListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getDosimeterData(ByVal dosimeterId As dosimeterIdentifier) As <System.Xml.Serialization.XmlElementAttribute("dosimeterData")> availableDosimeterDTO
            ' One dosimeter identifier in; the 'dosimeterData' reply element is read as an
            ' availableDosimeterDTO.
            Dim results() As Object = Me.Invoke("getDosimeterData", New Object() {dosimeterId})
            ' Cast to availableDosimeterDTO.
            Return CType(results(0),availableDosimeterDTO)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getDosimeterDataAsync(ByVal dosimeterId As dosimeterIdentifier)
            Me.getDosimeterDataAsync(dosimeterId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getDosimeterDataAsync(ByVal dosimeterId As dosimeterIdentifier, ByVal userState As Object)
            If (Me.getDosimeterDataOperationCompleted Is Nothing) Then
                Me.getDosimeterDataOperationCompleted = AddressOf Me.OngetDosimeterDataOperationCompleted
            End If
            ' Sent in the background; the outcome comes back through
            ' OngetDosimeterDataOperationCompleted.
            Me.InvokeAsync("getDosimeterData", New Object() {dosimeterId}, Me.getDosimeterDataOperationCompleted, userState)
        End Sub
        
        Private Sub OngetDosimeterDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.getDosimeterDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getDosimeterDataCompleted.
                RaiseEvent getDosimeterDataCompleted(Me, New getDosimeterDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getDosimeterStateList(<System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal dosimeterInputList() As dosimeterIdentifier) As <System.Xml.Serialization.XmlArrayAttribute("dosimeterStateList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> dosimeterStateResponseMessage()
            ' The identifier array is sent as one list parameter of 'dataList' items. The reply is
            ' a 'dosimeterStateList' array of dosimeterStateResponseMessage, so one request covers
            ' many dosimeters where getSingleDosimeterState handles one.
            Dim results() As Object = Me.Invoke("getDosimeterStateList", New Object() {dosimeterInputList})
            ' Element 0 is the dosimeterStateResponseMessage array.
            Return CType(results(0),dosimeterStateResponseMessage())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getDosimeterStateListAsync(ByVal dosimeterInputList() As dosimeterIdentifier)
            Me.getDosimeterStateListAsync(dosimeterInputList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getDosimeterStateListAsync(ByVal dosimeterInputList() As dosimeterIdentifier, ByVal userState As Object)
            If (Me.getDosimeterStateListOperationCompleted Is Nothing) Then
                Me.getDosimeterStateListOperationCompleted = AddressOf Me.OngetDosimeterStateListOperationCompleted
            End If
            ' The array is wrapped as the single item of the argument array, as in the blocking
            ' form.
            Me.InvokeAsync("getDosimeterStateList", New Object() {dosimeterInputList}, Me.getDosimeterStateListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetDosimeterStateListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getDosimeterStateListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args for getDosimeterStateList.
                RaiseEvent getDosimeterStateListCompleted(Me, New getDosimeterStateListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getEmployeeList(ByVal employeeStartId As Long) As <System.Xml.Serialization.XmlElementAttribute("employeeDataList")> employeeList
            ' Sends the employee start id; the reply element 'employeeDataList' maps to
            ' employeeList, the same type updateEmployeeList accepts as input.
            Dim results() As Object = Me.Invoke("getEmployeeList", New Object() {employeeStartId})
            ' Cast to employeeList.
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListAsync(ByVal employeeStartId As Long)
            Me.getEmployeeListAsync(employeeStartId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListAsync(ByVal employeeStartId As Long, ByVal userState As Object)
            If (Me.getEmployeeListOperationCompleted Is Nothing) Then
                Me.getEmployeeListOperationCompleted = AddressOf Me.OngetEmployeeListOperationCompleted
            End If
            ' Asynchronous form with the same Long argument.
            Me.InvokeAsync("getEmployeeList", New Object() {employeeStartId}, Me.getEmployeeListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetEmployeeListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getEmployeeListCompleted.
                RaiseEvent getEmployeeListCompleted(Me, New getEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getEmployeeListByCompany(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("employeeDataList")> employeeList
            ' Start id, then company; the reply element and type match getEmployeeList.
            Dim results() As Object = Me.Invoke("getEmployeeListByCompany", New Object() {employeeStartId, companyIdentifier})
            ' Cast to employeeList.
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier)
            Me.getEmployeeListByCompanyAsync(employeeStartId, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getEmployeeListByCompanyOperationCompleted Is Nothing) Then
                Me.getEmployeeListByCompanyOperationCompleted = AddressOf Me.OngetEmployeeListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getEmployeeListByCompany", New Object() {employeeStartId, companyIdentifier}, Me.getEmployeeListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetEmployeeListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getEmployeeListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getEmployeeListByCompanyCompleted.
                RaiseEvent getEmployeeListByCompanyCompleted(Me, New getEmployeeListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getEnvironment() As <System.Xml.Serialization.XmlElementAttribute("environment")> String
            ' Parameterless call whose 'environment' reply element is read as a string.
            Dim results() As Object = Me.Invoke("getEnvironment", New Object(-1) {})
            ' The first result is cast to String; what the text means is decided by the server.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEnvironmentAsync()
            Me.getEnvironmentAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEnvironmentAsync(ByVal userState As Object)
            If (Me.getEnvironmentOperationCompleted Is Nothing) Then
                Me.getEnvironmentOperationCompleted = AddressOf Me.OngetEnvironmentOperationCompleted
            End If
            ' Parameterless asynchronous request.
            Me.InvokeAsync("getEnvironment", New Object(-1) {}, Me.getEnvironmentOperationCompleted, userState)
        End Sub
        
        Private Sub OngetEnvironmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.getEnvironmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getEnvironmentCompleted.
                RaiseEvent getEnvironmentCompleted(Me, New getEnvironmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedAvailableDosimeterListByCompany(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("modifiedAvailableDosimeterList")> modifiedAvailableDosimeterList
            ' The order is start id, then baseTimestamp, then company. The Date is serialized as
            ' an XML dateTime, so its Kind decides whether a time-zone offset is sent, which
            ' matters when the server compares it against modification times.
            Dim results() As Object = Me.Invoke("getModifiedAvailableDosimeterListByCompany", New Object() {dosimeterStartId, baseTimestamp, companyIdentifier})
            ' Cast to modifiedAvailableDosimeterList, a type separate from availableDosimeterList.
            Return CType(results(0),modifiedAvailableDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedAvailableDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier)
            Me.getModifiedAvailableDosimeterListByCompanyAsync(dosimeterStartId, baseTimestamp, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedAvailableDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getModifiedAvailableDosimeterListByCompanyOperationCompleted Is Nothing) Then
                Me.getModifiedAvailableDosimeterListByCompanyOperationCompleted = AddressOf Me.OngetModifiedAvailableDosimeterListByCompanyOperationCompleted
            End If
            ' All three arguments keep the blocking call's order.
            Me.InvokeAsync("getModifiedAvailableDosimeterListByCompany", New Object() {dosimeterStartId, baseTimestamp, companyIdentifier}, Me.getModifiedAvailableDosimeterListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedAvailableDosimeterListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedAvailableDosimeterListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedAvailableDosimeterListByCompanyCompleted.
                RaiseEvent getModifiedAvailableDosimeterListByCompanyCompleted(Me, New getModifiedAvailableDosimeterListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedCompanyList(ByVal baseTimestamp As Date) As <System.Xml.Serialization.XmlArrayAttribute("companyList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> companyDTO()
            ' baseTimestamp is the only parameter; the reply reuses the 'companyList' array name
            ' of getAvailabeCompanyList and the same companyDTO items.
            Dim results() As Object = Me.Invoke("getModifiedCompanyList", New Object() {baseTimestamp})
            ' Cast to a companyDTO array.
            Return CType(results(0),companyDTO())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedCompanyListAsync(ByVal baseTimestamp As Date)
            Me.getModifiedCompanyListAsync(baseTimestamp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedCompanyListAsync(ByVal baseTimestamp As Date, ByVal userState As Object)
            If (Me.getModifiedCompanyListOperationCompleted Is Nothing) Then
                Me.getModifiedCompanyListOperationCompleted = AddressOf Me.OngetModifiedCompanyListOperationCompleted
            End If
            ' Asynchronous form with the single Date.
            Me.InvokeAsync("getModifiedCompanyList", New Object() {baseTimestamp}, Me.getModifiedCompanyListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedCompanyListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedCompanyListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedCompanyListCompleted.
                RaiseEvent getModifiedCompanyListCompleted(Me, New getModifiedCompanyListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedEmployeeList(ByVal employeeStartId As Long, ByVal baseTimestamp As Date) As <System.Xml.Serialization.XmlElementAttribute("modifiedEmployeeList")> employeeList
            ' Start id first, then baseTimestamp; the reply element is 'modifiedEmployeeList',
            ' read as employeeList.
            Dim results() As Object = Me.Invoke("getModifiedEmployeeList", New Object() {employeeStartId, baseTimestamp})
            ' Cast to employeeList, the same type getEmployeeList returns.
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedEmployeeListAsync(ByVal employeeStartId As Long, ByVal baseTimestamp As Date)
            Me.getModifiedEmployeeListAsync(employeeStartId, baseTimestamp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedEmployeeListAsync(ByVal employeeStartId As Long, ByVal baseTimestamp As Date, ByVal userState As Object)
            If (Me.getModifiedEmployeeListOperationCompleted Is Nothing) Then
                Me.getModifiedEmployeeListOperationCompleted = AddressOf Me.OngetModifiedEmployeeListOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getModifiedEmployeeList", New Object() {employeeStartId, baseTimestamp}, Me.getModifiedEmployeeListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedEmployeeListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedEmployeeListCompleted.
                RaiseEvent getModifiedEmployeeListCompleted(Me, New getModifiedEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedEmployeeListByCompany(ByVal employeeStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("modifiedEmployeeList")> employeeList
            ' Start id, baseTimestamp, then company, the same order as the other
            ' modified-by-company operations.
            Dim results() As Object = Me.Invoke("getModifiedEmployeeListByCompany", New Object() {employeeStartId, baseTimestamp, companyIdentifier})
            ' Cast to employeeList.
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier)
            Me.getModifiedEmployeeListByCompanyAsync(employeeStartId, baseTimestamp, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedEmployeeListByCompanyAsync(ByVal employeeStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getModifiedEmployeeListByCompanyOperationCompleted Is Nothing) Then
                Me.getModifiedEmployeeListByCompanyOperationCompleted = AddressOf Me.OngetModifiedEmployeeListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getModifiedEmployeeListByCompany", New Object() {employeeStartId, baseTimestamp, companyIdentifier}, Me.getModifiedEmployeeListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedEmployeeListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedEmployeeListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedEmployeeListByCompanyCompleted.
                RaiseEvent getModifiedEmployeeListByCompanyCompleted(Me, New getModifiedEmployeeListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedShippedDosimeter(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date) As <System.Xml.Serialization.XmlElementAttribute("modifiedShippedDosimeterList")> shippedDosimeterList
            ' Start id then baseTimestamp; the 'modifiedShippedDosimeterList' reply maps to
            ' shippedDosimeterList, the same type as getShippedDosimeterList.
            Dim results() As Object = Me.Invoke("getModifiedShippedDosimeter", New Object() {dosimeterStartId, baseTimestamp})
            ' Cast to shippedDosimeterList.
            Return CType(results(0),shippedDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedShippedDosimeterAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date)
            Me.getModifiedShippedDosimeterAsync(dosimeterStartId, baseTimestamp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedShippedDosimeterAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal userState As Object)
            If (Me.getModifiedShippedDosimeterOperationCompleted Is Nothing) Then
                Me.getModifiedShippedDosimeterOperationCompleted = AddressOf Me.OngetModifiedShippedDosimeterOperationCompleted
            End If
            ' Asynchronous form with both arguments in the same order.
            Me.InvokeAsync("getModifiedShippedDosimeter", New Object() {dosimeterStartId, baseTimestamp}, Me.getModifiedShippedDosimeterOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedShippedDosimeterOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedShippedDosimeterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedShippedDosimeterCompleted.
                RaiseEvent getModifiedShippedDosimeterCompleted(Me, New getModifiedShippedDosimeterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getModifiedShippedDosimeterListByCompany(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("modifiedShippedDosimeterList")> shippedDosimeterList
            ' Start id, baseTimestamp, company; the reply element name matches
            ' getModifiedShippedDosimeter.
            Dim results() As Object = Me.Invoke("getModifiedShippedDosimeterListByCompany", New Object() {dosimeterStartId, baseTimestamp, companyIdentifier})
            ' Cast to shippedDosimeterList.
            Return CType(results(0),shippedDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getModifiedShippedDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier)
            Me.getModifiedShippedDosimeterListByCompanyAsync(dosimeterStartId, baseTimestamp, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getModifiedShippedDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getModifiedShippedDosimeterListByCompanyOperationCompleted Is Nothing) Then
                Me.getModifiedShippedDosimeterListByCompanyOperationCompleted = AddressOf Me.OngetModifiedShippedDosimeterListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getModifiedShippedDosimeterListByCompany", New Object() {dosimeterStartId, baseTimestamp, companyIdentifier}, Me.getModifiedShippedDosimeterListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetModifiedShippedDosimeterListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getModifiedShippedDosimeterListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getModifiedShippedDosimeterListByCompanyCompleted.
                RaiseEvent getModifiedShippedDosimeterListByCompanyCompleted(Me, New getModifiedShippedDosimeterListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getNuclideList() As <System.Xml.Serialization.XmlArrayAttribute("nuclideList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> nuclideDTO()
            ' Parameterless request; the reply is a 'nuclideList' array of 'dataList' items.
            Dim results() As Object = Me.Invoke("getNuclideList", New Object(-1) {})
            ' Cast to a nuclideDTO array.
            Return CType(results(0),nuclideDTO())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getNuclideListAsync()
            Me.getNuclideListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getNuclideListAsync(ByVal userState As Object)
            If (Me.getNuclideListOperationCompleted Is Nothing) Then
                Me.getNuclideListOperationCompleted = AddressOf Me.OngetNuclideListOperationCompleted
            End If
            ' Zero-length argument array, sent in the background.
            Me.InvokeAsync("getNuclideList", New Object(-1) {}, Me.getNuclideListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetNuclideListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNuclideListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getNuclideListCompleted.
                RaiseEvent getNuclideListCompleted(Me, New getNuclideListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getResultList(ByVal baseTimestamp As Date, ByVal resultStartId As Long) As <System.Xml.Serialization.XmlElementAttribute("measurementResultList")> measurementResultList
            ' Unlike the dosimeter and employee lists, baseTimestamp comes first and the start id
            ' second; keep this order when calling or editing, because arguments are matched by
            ' position.
            Dim results() As Object = Me.Invoke("getResultList", New Object() {baseTimestamp, resultStartId})
            ' Cast to measurementResultList.
            Return CType(results(0),measurementResultList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResultListAsync(ByVal baseTimestamp As Date, ByVal resultStartId As Long)
            Me.getResultListAsync(baseTimestamp, resultStartId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultListAsync(ByVal baseTimestamp As Date, ByVal resultStartId As Long, ByVal userState As Object)
            If (Me.getResultListOperationCompleted Is Nothing) Then
                Me.getResultListOperationCompleted = AddressOf Me.OngetResultListOperationCompleted
            End If
            ' Same timestamp-then-id order as the blocking call.
            Me.InvokeAsync("getResultList", New Object() {baseTimestamp, resultStartId}, Me.getResultListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResultListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getResultListCompleted.
                RaiseEvent getResultListCompleted(Me, New getResultListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getResultListByCompany(ByVal baseTimestamp As Date, ByVal resultStartId As Long, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("measurementResultList")> measurementResultList
            ' The order is timestamp, result start id, then company; only the trailing company
            ' argument differs from getResultList.
            Dim results() As Object = Me.Invoke("getResultListByCompany", New Object() {baseTimestamp, resultStartId, companyIdentifier})
            ' Cast to measurementResultList.
            Return CType(results(0),measurementResultList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResultListByCompanyAsync(ByVal baseTimestamp As Date, ByVal resultStartId As Long, ByVal companyIdentifier As companyIdentifier)
            Me.getResultListByCompanyAsync(baseTimestamp, resultStartId, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultListByCompanyAsync(ByVal baseTimestamp As Date, ByVal resultStartId As Long, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getResultListByCompanyOperationCompleted Is Nothing) Then
                Me.getResultListByCompanyOperationCompleted = AddressOf Me.OngetResultListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getResultListByCompany", New Object() {baseTimestamp, resultStartId, companyIdentifier}, Me.getResultListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResultListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getResultListByCompanyCompleted.
                RaiseEvent getResultListByCompanyCompleted(Me, New getResultListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getShippedDosimeterList(ByVal dosimeterStartId As Long) As <System.Xml.Serialization.XmlElementAttribute("shippedDosimeterList")> shippedDosimeterList
            ' Single start id; the reply element is 'shippedDosimeterList'.
            Dim results() As Object = Me.Invoke("getShippedDosimeterList", New Object() {dosimeterStartId})
            ' Cast to shippedDosimeterList.
            Return CType(results(0),shippedDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getShippedDosimeterListAsync(ByVal dosimeterStartId As Long)
            Me.getShippedDosimeterListAsync(dosimeterStartId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getShippedDosimeterListAsync(ByVal dosimeterStartId As Long, ByVal userState As Object)
            If (Me.getShippedDosimeterListOperationCompleted Is Nothing) Then
                Me.getShippedDosimeterListOperationCompleted = AddressOf Me.OngetShippedDosimeterListOperationCompleted
            End If
            ' Asynchronous form with the single Long.
            Me.InvokeAsync("getShippedDosimeterList", New Object() {dosimeterStartId}, Me.getShippedDosimeterListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetShippedDosimeterListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getShippedDosimeterListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getShippedDosimeterListCompleted.
                RaiseEvent getShippedDosimeterListCompleted(Me, New getShippedDosimeterListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getShippedDosimeterListByCompany(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("shippedDosimeterList")> shippedDosimeterList
            ' Start id first, then company, as in the other ByCompany list operations.
            Dim results() As Object = Me.Invoke("getShippedDosimeterListByCompany", New Object() {dosimeterStartId, companyIdentifier})
            ' Cast to shippedDosimeterList.
            Return CType(results(0),shippedDosimeterList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getShippedDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier)
            Me.getShippedDosimeterListByCompanyAsync(dosimeterStartId, companyIdentifier, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getShippedDosimeterListByCompanyAsync(ByVal dosimeterStartId As Long, ByVal companyIdentifier As companyIdentifier, ByVal userState As Object)
            If (Me.getShippedDosimeterListByCompanyOperationCompleted Is Nothing) Then
                Me.getShippedDosimeterListByCompanyOperationCompleted = AddressOf Me.OngetShippedDosimeterListByCompanyOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("getShippedDosimeterListByCompany", New Object() {dosimeterStartId, companyIdentifier}, Me.getShippedDosimeterListByCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OngetShippedDosimeterListByCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.getShippedDosimeterListByCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getShippedDosimeterListByCompanyCompleted.
                RaiseEvent getShippedDosimeterListByCompanyCompleted(Me, New getShippedDosimeterListByCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getShippedOrderList(ByVal companyIdentifier As companyIdentifier, ByVal startId As Long) As <System.Xml.Serialization.XmlElementAttribute("shippedOrderList")> shippedOrderList
            ' Here the company identifier comes first and startId second, the reverse of the
            ' ByCompany operations, so callers must not copy the argument order from those.
            Dim results() As Object = Me.Invoke("getShippedOrderList", New Object() {companyIdentifier, startId})
            ' Cast to shippedOrderList.
            Return CType(results(0),shippedOrderList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getShippedOrderListAsync(ByVal companyIdentifier As companyIdentifier, ByVal startId As Long)
            Me.getShippedOrderListAsync(companyIdentifier, startId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getShippedOrderListAsync(ByVal companyIdentifier As companyIdentifier, ByVal startId As Long, ByVal userState As Object)
            If (Me.getShippedOrderListOperationCompleted Is Nothing) Then
                Me.getShippedOrderListOperationCompleted = AddressOf Me.OngetShippedOrderListOperationCompleted
            End If
            ' Company first, then startId, as in the blocking call.
            Me.InvokeAsync("getShippedOrderList", New Object() {companyIdentifier, startId}, Me.getShippedOrderListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetShippedOrderListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getShippedOrderListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getShippedOrderListCompleted.
                RaiseEvent getShippedOrderListCompleted(Me, New getShippedOrderListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getSingleCompanyData(ByVal companyId As companyIdentifier) As <System.Xml.Serialization.XmlElementAttribute("companyData")> companyDTO
            ' One company identifier in; the 'companyData' reply element is read as a single
            ' companyDTO.
            Dim results() As Object = Me.Invoke("getSingleCompanyData", New Object() {companyId})
            ' Cast to companyDTO.
            Return CType(results(0),companyDTO)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getSingleCompanyDataAsync(ByVal companyId As companyIdentifier)
            Me.getSingleCompanyDataAsync(companyId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getSingleCompanyDataAsync(ByVal companyId As companyIdentifier, ByVal userState As Object)
            If (Me.getSingleCompanyDataOperationCompleted Is Nothing) Then
                Me.getSingleCompanyDataOperationCompleted = AddressOf Me.OngetSingleCompanyDataOperationCompleted
            End If
            ' Asynchronous form with the single identifier.
            Me.InvokeAsync("getSingleCompanyData", New Object() {companyId}, Me.getSingleCompanyDataOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSingleCompanyDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.getSingleCompanyDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getSingleCompanyDataCompleted.
                RaiseEvent getSingleCompanyDataCompleted(Me, New getSingleCompanyDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getSingleDosimeterState(ByVal dosimeterId As dosimeterIdentifier) As <System.Xml.Serialization.XmlElementAttribute("dosimeterState")> dosimeterStateResponseMessage
            ' Single-dosimeter form of getDosimeterStateList; the 'dosimeterState' reply is one
            ' dosimeterStateResponseMessage.
            Dim results() As Object = Me.Invoke("getSingleDosimeterState", New Object() {dosimeterId})
            ' Cast to dosimeterStateResponseMessage.
            Return CType(results(0),dosimeterStateResponseMessage)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getSingleDosimeterStateAsync(ByVal dosimeterId As dosimeterIdentifier)
            Me.getSingleDosimeterStateAsync(dosimeterId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getSingleDosimeterStateAsync(ByVal dosimeterId As dosimeterIdentifier, ByVal userState As Object)
            If (Me.getSingleDosimeterStateOperationCompleted Is Nothing) Then
                Me.getSingleDosimeterStateOperationCompleted = AddressOf Me.OngetSingleDosimeterStateOperationCompleted
            End If
            ' Asynchronous form with the single identifier.
            Me.InvokeAsync("getSingleDosimeterState", New Object() {dosimeterId}, Me.getSingleDosimeterStateOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSingleDosimeterStateOperationCompleted(ByVal arg As Object)
            If (Not (Me.getSingleDosimeterStateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getSingleDosimeterStateCompleted.
                RaiseEvent getSingleDosimeterStateCompleted(Me, New getSingleDosimeterStateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getSingleEmployeeData(ByVal employeeId As employeeIdentifier) As <System.Xml.Serialization.XmlElementAttribute("emplyeeData")> employeeDTO
            ' The reply element is named 'emplyeeData' exactly as written; the attribute must keep
            ' that spelling to match what the server sends, or the result will not deserialize.
            Dim results() As Object = Me.Invoke("getSingleEmployeeData", New Object() {employeeId})
            ' Cast to employeeDTO, the same type updateSingleEmployeeData accepts.
            Return CType(results(0),employeeDTO)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getSingleEmployeeDataAsync(ByVal employeeId As employeeIdentifier)
            Me.getSingleEmployeeDataAsync(employeeId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getSingleEmployeeDataAsync(ByVal employeeId As employeeIdentifier, ByVal userState As Object)
            If (Me.getSingleEmployeeDataOperationCompleted Is Nothing) Then
                Me.getSingleEmployeeDataOperationCompleted = AddressOf Me.OngetSingleEmployeeDataOperationCompleted
            End If
            ' Asynchronous form with the single employee identifier.
            Me.InvokeAsync("getSingleEmployeeData", New Object() {employeeId}, Me.getSingleEmployeeDataOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSingleEmployeeDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.getSingleEmployeeDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getSingleEmployeeDataCompleted.
                RaiseEvent getSingleEmployeeDataCompleted(Me, New getSingleEmployeeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function getVersion() As <System.Xml.Serialization.XmlElementAttribute("version")> String
            ' Parameterless call; the 'version' reply element is read as a string.
            Dim results() As Object = Me.Invoke("getVersion", New Object(-1) {})
            ' Cast to String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getVersionAsync()
            Me.getVersionAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getVersionAsync(ByVal userState As Object)
            If (Me.getVersionOperationCompleted Is Nothing) Then
                Me.getVersionOperationCompleted = AddressOf Me.OngetVersionOperationCompleted
            End If
            ' Parameterless asynchronous request.
            Me.InvokeAsync("getVersion", New Object(-1) {}, Me.getVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.getVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises getVersionCompleted.
                RaiseEvent getVersionCompleted(Me, New getVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function isEmployeeDeletable(ByVal employeeId As employeeIdentifier) As <System.Xml.Serialization.XmlElementAttribute("deletable")> Boolean
            ' Asks about one employee; the 'deletable' reply element is read as a Boolean.
            Dim results() As Object = Me.Invoke("isEmployeeDeletable", New Object() {employeeId})
            ' The first result is unboxed to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub isEmployeeDeletableAsync(ByVal employeeId As employeeIdentifier)
            Me.isEmployeeDeletableAsync(employeeId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub isEmployeeDeletableAsync(ByVal employeeId As employeeIdentifier, ByVal userState As Object)
            If (Me.isEmployeeDeletableOperationCompleted Is Nothing) Then
                Me.isEmployeeDeletableOperationCompleted = AddressOf Me.OnisEmployeeDeletableOperationCompleted
            End If
            ' Asynchronous form with the single identifier.
            Me.InvokeAsync("isEmployeeDeletable", New Object() {employeeId}, Me.isEmployeeDeletableOperationCompleted, userState)
        End Sub
        
        Private Sub OnisEmployeeDeletableOperationCompleted(ByVal arg As Object)
            If (Not (Me.isEmployeeDeletableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises isEmployeeDeletableCompleted.
                RaiseEvent isEmployeeDeletableCompleted(Me, New isEmployeeDeletableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function isServerRunnning() As <System.Xml.Serialization.XmlElementAttribute("running")> Boolean
            ' Parameterless call whose 'running' reply is read as Boolean; if the server cannot be
            ' reached, Invoke throws instead of returning False.
            Dim results() As Object = Me.Invoke("isServerRunnning", New Object(-1) {})
            ' The first result is unboxed to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub isServerRunnningAsync()
            Me.isServerRunnningAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub isServerRunnningAsync(ByVal userState As Object)
            If (Me.isServerRunnningOperationCompleted Is Nothing) Then
                Me.isServerRunnningOperationCompleted = AddressOf Me.OnisServerRunnningOperationCompleted
            End If
            ' Parameterless asynchronous request; a failure to connect shows up in the event's
            ' Error rather than as an exception here.
            Me.InvokeAsync("isServerRunnning", New Object(-1) {}, Me.isServerRunnningOperationCompleted, userState)
        End Sub
        
        Private Sub OnisServerRunnningOperationCompleted(ByVal arg As Object)
            If (Not (Me.isServerRunnningCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises isServerRunnningCompleted.
                RaiseEvent isServerRunnningCompleted(Me, New isServerRunnningCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function markDosimetersInListAsLost(<System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal dosimeterInputList() As dosimeterIdentifier) As <System.Xml.Serialization.XmlArrayAttribute("responseDataList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> markAsLostResponseMessage()
            ' The identifier array goes out as one list parameter of 'dataList' items, and the
            ' reply is a 'responseDataList' array of markAsLostResponseMessage.
            Dim results() As Object = Me.Invoke("markDosimetersInListAsLost", New Object() {dosimeterInputList})
            ' Cast to a markAsLostResponseMessage array.
            Return CType(results(0),markAsLostResponseMessage())
        End Function
        
        '''<remarks/>
        Public Overloads Sub markDosimetersInListAsLostAsync(ByVal dosimeterInputList() As dosimeterIdentifier)
            Me.markDosimetersInListAsLostAsync(dosimeterInputList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub markDosimetersInListAsLostAsync(ByVal dosimeterInputList() As dosimeterIdentifier, ByVal userState As Object)
            If (Me.markDosimetersInListAsLostOperationCompleted Is Nothing) Then
                Me.markDosimetersInListAsLostOperationCompleted = AddressOf Me.OnmarkDosimetersInListAsLostOperationCompleted
            End If
            ' The array is wrapped as the single argument, as in the blocking form.
            Me.InvokeAsync("markDosimetersInListAsLost", New Object() {dosimeterInputList}, Me.markDosimetersInListAsLostOperationCompleted, userState)
        End Sub
        
        Private Sub OnmarkDosimetersInListAsLostOperationCompleted(ByVal arg As Object)
            If (Not (Me.markDosimetersInListAsLostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises markDosimetersInListAsLostCompleted.
                RaiseEvent markDosimetersInListAsLostCompleted(Me, New markDosimetersInListAsLostCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateCompanyBillingAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' The company identifier first, then the address DTO; the shared
            ' 'updateCompanyAddressResponse' reply is used by every company address operation.
            Dim results() As Object = Me.Invoke("updateCompanyBillingAddress", New Object() {companyId, addressData})
            ' Cast to companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateCompanyBillingAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO)
            Me.updateCompanyBillingAddressAsync(companyId, addressData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateCompanyBillingAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO, ByVal userState As Object)
            If (Me.updateCompanyBillingAddressOperationCompleted Is Nothing) Then
                Me.updateCompanyBillingAddressOperationCompleted = AddressOf Me.OnupdateCompanyBillingAddressOperationCompleted
            End If
            ' Same two arguments in the same order, sent in the background.
            Me.InvokeAsync("updateCompanyBillingAddress", New Object() {companyId, addressData}, Me.updateCompanyBillingAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateCompanyBillingAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateCompanyBillingAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateCompanyBillingAddressCompleted.
                RaiseEvent updateCompanyBillingAddressCompleted(Me, New updateCompanyBillingAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateCompanyData(ByVal updateData As companyUpdateDTO) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyResponse")> companyUpdateResponse
            ' A single companyUpdateDTO carries both the identifying and the changed data; the
            ' reply element is 'updateCompanyResponse'.
            Dim results() As Object = Me.Invoke("updateCompanyData", New Object() {updateData})
            ' Cast to companyUpdateResponse, distinct from the address response type.
            Return CType(results(0),companyUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateCompanyDataAsync(ByVal updateData As companyUpdateDTO)
            Me.updateCompanyDataAsync(updateData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateCompanyDataAsync(ByVal updateData As companyUpdateDTO, ByVal userState As Object)
            If (Me.updateCompanyDataOperationCompleted Is Nothing) Then
                Me.updateCompanyDataOperationCompleted = AddressOf Me.OnupdateCompanyDataOperationCompleted
            End If
            ' Asynchronous form with the single DTO.
            Me.InvokeAsync("updateCompanyData", New Object() {updateData}, Me.updateCompanyDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateCompanyDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateCompanyDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateCompanyDataCompleted.
                RaiseEvent updateCompanyDataCompleted(Me, New updateCompanyDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateCompanyMainAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Same request shape as the billing variant; only the operation name selects which
            ' address the server updates.
            Dim results() As Object = Me.Invoke("updateCompanyMainAddress", New Object() {companyId, addressData})
            ' Cast to companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateCompanyMainAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO)
            Me.updateCompanyMainAddressAsync(companyId, addressData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateCompanyMainAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO, ByVal userState As Object)
            If (Me.updateCompanyMainAddressOperationCompleted Is Nothing) Then
                Me.updateCompanyMainAddressOperationCompleted = AddressOf Me.OnupdateCompanyMainAddressOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("updateCompanyMainAddress", New Object() {companyId, addressData}, Me.updateCompanyMainAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateCompanyMainAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateCompanyMainAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateCompanyMainAddressCompleted.
                RaiseEvent updateCompanyMainAddressCompleted(Me, New updateCompanyMainAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateCompanyResultAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Identifier then address DTO, with the shared address reply element.
            Dim results() As Object = Me.Invoke("updateCompanyResultAddress", New Object() {companyId, addressData})
            ' Cast to companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateCompanyResultAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO)
            Me.updateCompanyResultAddressAsync(companyId, addressData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateCompanyResultAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO, ByVal userState As Object)
            If (Me.updateCompanyResultAddressOperationCompleted Is Nothing) Then
                Me.updateCompanyResultAddressOperationCompleted = AddressOf Me.OnupdateCompanyResultAddressOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("updateCompanyResultAddress", New Object() {companyId, addressData}, Me.updateCompanyResultAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateCompanyResultAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateCompanyResultAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateCompanyResultAddressCompleted.
                RaiseEvent updateCompanyResultAddressCompleted(Me, New updateCompanyResultAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateCompanyShippingAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As <System.Xml.Serialization.XmlElementAttribute("updateCompanyAddressResponse")> companyAddressUpdateResponse
            ' Identifier then address DTO, with the shared address reply element.
            Dim results() As Object = Me.Invoke("updateCompanyShippingAddress", New Object() {companyId, addressData})
            ' Cast to companyAddressUpdateResponse.
            Return CType(results(0),companyAddressUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateCompanyShippingAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO)
            Me.updateCompanyShippingAddressAsync(companyId, addressData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateCompanyShippingAddressAsync(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO, ByVal userState As Object)
            If (Me.updateCompanyShippingAddressOperationCompleted Is Nothing) Then
                Me.updateCompanyShippingAddressOperationCompleted = AddressOf Me.OnupdateCompanyShippingAddressOperationCompleted
            End If
            ' Argument order matches the blocking call.
            Me.InvokeAsync("updateCompanyShippingAddress", New Object() {companyId, addressData}, Me.updateCompanyShippingAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateCompanyShippingAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateCompanyShippingAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateCompanyShippingAddressCompleted.
                RaiseEvent updateCompanyShippingAddressCompleted(Me, New updateCompanyShippingAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateDosimeterOrderData(ByVal updateData As dosimeterOrderUpdateDTO) As <System.Xml.Serialization.XmlElementAttribute("dosimeterOrderUpdateResponse")> dosimeterOrderUpdateResponse
            ' A single dosimeterOrderUpdateDTO is sent; the reply element is
            ' 'dosimeterOrderUpdateResponse'.
            Dim results() As Object = Me.Invoke("updateDosimeterOrderData", New Object() {updateData})
            ' Cast to dosimeterOrderUpdateResponse.
            Return CType(results(0),dosimeterOrderUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateDosimeterOrderDataAsync(ByVal updateData As dosimeterOrderUpdateDTO)
            Me.updateDosimeterOrderDataAsync(updateData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateDosimeterOrderDataAsync(ByVal updateData As dosimeterOrderUpdateDTO, ByVal userState As Object)
            If (Me.updateDosimeterOrderDataOperationCompleted Is Nothing) Then
                Me.updateDosimeterOrderDataOperationCompleted = AddressOf Me.OnupdateDosimeterOrderDataOperationCompleted
            End If
            ' Asynchronous form with the single DTO.
            Me.InvokeAsync("updateDosimeterOrderData", New Object() {updateData}, Me.updateDosimeterOrderDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateDosimeterOrderDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateDosimeterOrderDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateDosimeterOrderDataCompleted.
                RaiseEvent updateDosimeterOrderDataCompleted(Me, New updateDosimeterOrderDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateEmployeeList(ByVal updateDataList As employeeList) As <System.Xml.Serialization.XmlArrayAttribute("updateEmployeeResponseList"), System.Xml.Serialization.XmlArrayItemAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> employeeUpdateResponse()
            ' Takes one employeeList object, not an array, so unlike createEmployeeList no
            ' 'dataList' item attribute applies to the input; the reply is an
            ' 'updateEmployeeResponseList' array of employeeUpdateResponse.
            Dim results() As Object = Me.Invoke("updateEmployeeList", New Object() {updateDataList})
            ' Cast to an employeeUpdateResponse array.
            Return CType(results(0),employeeUpdateResponse())
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateEmployeeListAsync(ByVal updateDataList As employeeList)
            Me.updateEmployeeListAsync(updateDataList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateEmployeeListAsync(ByVal updateDataList As employeeList, ByVal userState As Object)
            If (Me.updateEmployeeListOperationCompleted Is Nothing) Then
                Me.updateEmployeeListOperationCompleted = AddressOf Me.OnupdateEmployeeListOperationCompleted
            End If
            ' The employeeList object is the only argument, as in the blocking form.
            Me.InvokeAsync("updateEmployeeList", New Object() {updateDataList}, Me.updateEmployeeListOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateEmployeeListOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateEmployeeListCompleted.
                RaiseEvent updateEmployeeListCompleted(Me, New updateEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateOrderedArticleData(ByVal updateData As orderedArticleUpdateDTO) As <System.Xml.Serialization.XmlElementAttribute("articleUpdateResponse")> articleUpdateResponse
            ' A single orderedArticleUpdateDTO is sent; the reply element is
            ' 'articleUpdateResponse'.
            Dim results() As Object = Me.Invoke("updateOrderedArticleData", New Object() {updateData})
            ' Cast to articleUpdateResponse.
            Return CType(results(0),articleUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateOrderedArticleDataAsync(ByVal updateData As orderedArticleUpdateDTO)
            Me.updateOrderedArticleDataAsync(updateData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateOrderedArticleDataAsync(ByVal updateData As orderedArticleUpdateDTO, ByVal userState As Object)
            If (Me.updateOrderedArticleDataOperationCompleted Is Nothing) Then
                Me.updateOrderedArticleDataOperationCompleted = AddressOf Me.OnupdateOrderedArticleDataOperationCompleted
            End If
            ' Asynchronous form with the single DTO.
            Me.InvokeAsync("updateOrderedArticleData", New Object() {updateData}, Me.updateOrderedArticleDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateOrderedArticleDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateOrderedArticleDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateOrderedArticleDataCompleted.
                RaiseEvent updateOrderedArticleDataCompleted(Me, New updateOrderedArticleDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://impl.facade.gksst.creados.com/", ResponseNamespace:="http://impl.facade.gksst.creados.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
        Public Function updateSingleEmployeeData(ByVal updateData As employeeDTO) As <System.Xml.Serialization.XmlElementAttribute("updateEmployeeResponse")> employeeUpdateResponse
            ' Sends one employeeDTO, the type getSingleEmployeeData returns, so a record can be
            ' fetched, edited and sent back. The reply element is 'updateEmployeeResponse'.
            Dim results() As Object = Me.Invoke("updateSingleEmployeeData", New Object() {updateData})
            ' Cast to a single employeeUpdateResponse, the element type of updateEmployeeList's
            ' reply array.
            Return CType(results(0),employeeUpdateResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateSingleEmployeeDataAsync(ByVal updateData As employeeDTO)
            Me.updateSingleEmployeeDataAsync(updateData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateSingleEmployeeDataAsync(ByVal updateData As employeeDTO, ByVal userState As Object)
            If (Me.updateSingleEmployeeDataOperationCompleted Is Nothing) Then
                Me.updateSingleEmployeeDataOperationCompleted = AddressOf Me.OnupdateSingleEmployeeDataOperationCompleted
            End If
            ' Asynchronous form with the single DTO.
            Me.InvokeAsync("updateSingleEmployeeData", New Object() {updateData}, Me.updateSingleEmployeeDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateSingleEmployeeDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.updateSingleEmployeeDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises updateSingleEmployeeDataCompleted.
                RaiseEvent updateSingleEmployeeDataCompleted(Me, New updateSingleEmployeeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base implementation. Pass the same userState object that was given
            ' to the Async call to be stopped; a call started through a short overload was given
            ' Nothing.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides which endpoints count as local for the credential logic: only an absolute URL
        ''' whose host text equals localhost, ignoring case, and whose port is 1024 or higher. Only
        ''' the host string is compared, so a numeric loopback host does not match.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string counts as not local and is rejected before any parsing is
            ' attempted.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string,
            ' and that exception propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: host LOCALHOST on port 8080 gives True; host localhost in an http URL with
            ' no port takes the scheme default 80 and gives False; any other host gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every URL that fails either test, including a localhost URL on a port below 1024,
            ' ends here as not local.
            Return false
        End Function
    End Class
    
End Namespace
