Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WS_SELNENO
    
    ''' <summary>
    ''' The binding name and namespace must match those in the service description. Request and
    ''' response elements are written in this namespace, so changing either breaks every call.
    ''' DesignerCategory "code" keeps the Windows Forms designer from opening the class as a
    ''' component. DebuggerStepThrough makes the debugger step over its members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1087.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpdateServiceSoap", [Namespace]:="http://tempuri.org/XJsizerWebService/Service1")>  _
    Public Class UpdateService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each completion delegate is created on the first event-based call of its operation and
        ''' reused for every later call.
        ''' </summary>
        Private GetDateNowOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Set by the userState overload of VerifyUserAsync the first time it runs. VerifyUser and
        ''' BeginVerifyUser never read it, so it stays Nothing in a program that uses only those
        ''' forms.
        ''' </summary>
        Private VerifyUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled in the same lazy way as the other completion fields. Each operation has its own
        ''' field, so a finished RegisterUserAsync call raises RegisterUserCompleted and no other
        ''' event.
        ''' </summary>
        Private RegisterUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveXMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveXMLDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXMLDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRootFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckForNewUpdatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNamesXMLUpdateHeadersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckConnectionToServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckIfFileExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the last of sixteen completion fields, one per operation. Adding an operation to
        ''' this class means adding a field here, an event, the blocking, Begin, End and Async
        ''' forms, a private handler, and a matching delegate and event-args type further down.
        ''' </summary>
        Private GetFileBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when a caller set UseDefaultCredentials or when the starting URL was not local.
        ''' False only while the constructor's local-URL default is in effect.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint is read from application settings when each instance is created. A later
        ''' change to that setting affects only proxies built afterwards, because the string is
        ''' copied into Url here.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so its defaults are in place before Url and
            ' credentials are set here.
            MyBase.New
            ' The endpoint comes from the application settings. The assignment goes through the
            ' shadowing Url setter, so that setter's credential check runs once before the lines
            ' below.
            Me.Url = My.MySettings.Default.XJsizer_WS_SELNENO_UpdateService
            ' At the latest in this check, a relative or malformed setting value makes System.Uri
            ' throw. Construction then fails with UriFormatException and no instance is returned.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' A service on localhost at port 1024 or above gets the logged-on Windows user's
                ' credentials without the caller asking. Any other URL keeps the base class
                ' default.
                Me.UseDefaultCredentials = true
                ' This line must come after the one above. The shadowing UseDefaultCredentials
                ' setter always marks the choice as explicit. Resetting the flag here records that
                ' the credentials came from the local-URL default, which lets the Url setter
                ' withdraw them later.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL, the flag is set as though a caller had chosen. A
                ' later change of Url therefore never touches the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property only for callers holding an UpdateService reference.
        ''' Code that sets Url through a SoapHttpClientProtocol or WebClientProtocol reference
        ''' bypasses the credential logic below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads the base value directly, so the getter also reflects changes made through
                ' a base-class reference.
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are withdrawn only when all three conditions hold: the
                ' current URL is local, the credentials were switched on by the constructor rather
                ' than by a caller, and the new URL is not local. For example, moving from
                ' localhost:8080 to a public host drops them. Moving from localhost:8080 to
                ' localhost:9000 keeps them. A caller who set UseDefaultCredentials keeps that
                ' choice on any move.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is set directly so the explicit flag stays False. Going
                    ' through Me.UseDefaultCredentials would mark the choice as explicit. Moving
                    ' back to a local URL afterwards does not turn the credentials on again.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The check above reads MyBase.Url before this assignment, so it compares the old
                ' URL with the new one. If the two steps were swapped, it would compare the new
                ' URL with itself, the condition could never hold, and default credentials would
                ' never be withdrawn.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with Url, an assignment through a base-class reference skips the flag update. The Url
        ''' setter may then clear a value that caller meant to keep.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Returns the live base value. It therefore also shows a change made through a
                ' base-class reference, even though such a change leaves the explicit flag
                ' untouched.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Setting True while Url is not local turns on the logged-on user's credentials.
                ' Because the flag below becomes True, they stay on across every later Url change
                ' until a caller assigns this property again.
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as an explicit choice, even of the current value or of
                ' False. After that, the Url setter never changes the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Event declaration also creates a hidden field named with the suffix Event, such as
        ''' GetDateNowCompletedEvent. The On...OperationCompleted handlers test that field for
        ''' Nothing.
        ''' </summary>
        Public Event GetDateNowCompleted As GetDateNowCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for calls begun with VerifyUserAsync. VerifyUser reports through its return
        ''' value, and the Begin form reports through EndVerifyUser, so neither raises this event.
        ''' </summary>
        Public Event VerifyUserCompleted As VerifyUserCompletedEventHandler
        
        Public Event RegisterUserCompleted As RegisterUserCompletedEventHandler
        
        Public Event SaveXMLDataSetCompleted As SaveXMLDataSetCompletedEventHandler
        
        Public Event SaveXMLDataTableCompleted As SaveXMLDataTableCompletedEventHandler
        
        Public Event GetXMLDataTableCompleted As GetXMLDataTableCompletedEventHandler
        
        ''' <summary>
        ''' GetXMLDataSetCompleted is the only event here whose Result is a DataSet. The others
        ''' carry a String, a Short or a raw Object.
        ''' </summary>
        Public Event GetXMLDataSetCompleted As GetXMLDataSetCompletedEventHandler
        
        Public Event GetRootFolderCompleted As GetRootFolderCompletedEventHandler
        
        Public Event CheckForNewUpdatesCompleted As CheckForNewUpdatesCompletedEventHandler
        
        Public Event GetNamesXMLUpdateHeadersCompleted As GetNamesXMLUpdateHeadersCompletedEventHandler
        
        ''' <summary>
        ''' A handler reads e.Result as a Short. If the call failed or was cancelled, reading it
        ''' throws instead of returning a number.
        ''' </summary>
        Public Event CheckConnectionToServerCompleted As CheckConnectionToServerCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event DownloadFileCompleted As DownloadFileCompletedEventHandler
        
        Public Event CheckIfFileExistsCompleted As CheckIfFileExistsCompletedEventHandler
        
        Public Event DownloadBytesCompleted As DownloadBytesCompletedEventHandler
        
        ''' <summary>
        ''' GetFileBytesCompleted is the last of sixteen events, one per operation. Each is matched
        ''' by a private On...OperationCompleted handler and an event-args class declared after
        ''' UpdateService.
        ''' </summary>
        Public Event GetFileBytesCompleted As GetFileBytesCompletedEventHandler
        
        ''' <summary>
        ''' The SOAPAction and the request and response namespaces must match the server exactly.
        ''' Wrapped means the parameters are sent as child elements of a single element named after
        ''' the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetDateNow", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetDateNow]() As String
            ' Invoke looks up this method by the name passed here and reads its attribute and
            ' parameter list, so the string must stay equal to the method name. New Object(-1) {}
            ' is a zero-length array because the operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetDateNow", New Object(-1) {})
            ' The return value arrives as results(0). A nil value comes back as Nothing, which
            ' CType passes through for String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The returned IAsyncResult must be passed to EndGetDateNow. Begin calls are not tracked
        ''' by userState, so CancelAsync does not reach them.
        ''' </summary>
        Public Function BeginGetDateNow(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. The callback runs when the reply or the failure arrives and is not
            ' posted through the synchronization context the ...Async form uses, so UI code in it
            ' must marshal back to the UI thread itself. asyncState comes back unchanged as
            ' IAsyncResult.AsyncState.
            Return Me.BeginInvoke("GetDateNow", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' If the call has not finished, this blocks until it does. Each IAsyncResult from
        ''' BeginGetDateNow is passed here once to collect its reply.
        ''' </summary>
        Public Function EndGetDateNow(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke rethrows any SOAP fault or network error from the call, so errors surface
            ' here rather than in the callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The reply has one return value and no out parameters, so the array from EndInvoke
            ' has its single element at index 0.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' With a Nothing userState, the completion event cannot tell this call apart from other
        ''' calls of the same operation.
        ''' </summary>
        Public Overloads Sub [GetDateNowAsync]()
            ' Passes Nothing to the userState overload, so the delegate setup and the InvokeAsync
            ' call live in one place for both overloads.
            Me.[GetDateNowAsync](Nothing)
        End Sub
        
        ''' <summary>
        ''' While a call is outstanding, another concurrent call needs a different userState object,
        ''' because the base class rejects a duplicate.
        ''' </summary>
        Public Overloads Sub [GetDateNowAsync](ByVal userState As Object)
            ' The delegate is built only on first use of this overload. A program that never calls
            ' GetDateNowAsync never allocates it.
            If (Me.GetDateNowOperationCompleted Is Nothing) Then
                Me.GetDateNowOperationCompleted = AddressOf Me.OnGetDateNowOperationCompleted
            End If
            ' Completion is posted through the synchronization context captured when the call
            ' starts. A call begun on the Windows Forms UI thread therefore raises its event on
            ' that thread.
            Me.InvokeAsync("GetDateNow", New Object(-1) {}, Me.GetDateNowOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this when a GetDateNowAsync call ends. arg holds the
        ''' InvokeCompletedEventArgs it built for that call, and this runs through the context
        ''' captured when the call started.
        ''' </summary>
        Private Sub OnGetDateNowOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result, any error and the cancelled flag are all
            ' dropped silently. A handler must be attached by the time the call completes.
            If (Not (Me.GetDateNowCompletedEvent) Is Nothing) Then
                ' The cast matches the type InvokeAsync hands to its callback. The new event args
                ' copy Results, Error, Cancelled and UserState, so a handler sees the same outcome
                ' the base class recorded.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed along even when Error is set or the call was cancelled.
                RaiseEvent GetDateNowCompleted(Me, New GetDateNowCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' VerifyUser and RegisterUser send the same four values; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/VerifyUser", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [VerifyUser](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short) As String
            ' The array order must equal the declared parameter order, because values are matched
            ' to parameters by position when the request is written.
            Dim results() As Object = Me.Invoke("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey})
            ' The reply string is returned as the server sent it. This proxy does not interpret
            ' it, so any success or failure marker inside the text is for the caller to check.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' ServerKey is Short in every overload of this operation. A caller holding a wider integer
        ''' must keep it within -32768 to 32767 before it can be passed.
        ''' </summary>
        Public Function BeginVerifyUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The four values are packed in the same order as in VerifyUser. callback and
            ' asyncState stay on the client and are never sent to the server.
            Return Me.BeginInvoke("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pass the IAsyncResult that BeginVerifyUser returned. The String cast here is the same
        ''' one the blocking form applies to results(0).
        ''' </summary>
        Public Function EndVerifyUser(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [VerifyUserAsync](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short)
            Me.[VerifyUserAsync](REPinfo, RegistryCode, SoftwareVersion, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [VerifyUserAsync](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.VerifyUserOperationCompleted Is Nothing) Then
                Me.VerifyUserOperationCompleted = AddressOf Me.OnVerifyUserOperationCompleted
            End If
            ' InvokeAsync returns before the request completes. The outcome arrives only through
            ' VerifyUserCompleted, so nothing in this method reports a failure.
            Me.InvokeAsync("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, Me.VerifyUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Works like OnGetDateNowOperationCompleted. Only the event and its event-args type
        ''' differ.
        ''' </summary>
        Private Sub OnVerifyUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.VerifyUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RaiseEvent calls each attached handler in turn. An exception thrown by one
                ' handler propagates out of this method, and the handlers after it are not called
                ' for this completion.
                RaiseEvent VerifyUserCompleted(Me, New VerifyUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action must match the server's entry for this operation. It differs from
        ''' VerifyUser's only in the final segment, so a copy-paste slip between the two would
        ''' quietly call the other operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/RegisterUser", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [RegisterUser](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short) As String
            Dim results() As Object = Me.Invoke("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginRegisterUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndRegisterUser(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [RegisterUserAsync](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short)
            Me.[RegisterUserAsync](REPinfo, RegistryCode, SoftwareVersion, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [RegisterUserAsync](ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.RegisterUserOperationCompleted Is Nothing) Then
                Me.RegisterUserOperationCompleted = AddressOf Me.OnRegisterUserOperationCompleted
            End If
            Me.InvokeAsync("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, Me.RegisterUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterUserCompleted(Me, New RegisterUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SaveXMLDataSet and SaveXMLDataTable both take XMLfile and ServerKey. The table form adds
        ''' a table name and sends its content as a String instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/SaveXMLDataSet", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [SaveXMLDataSet](ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short) As String
            ' A DataSet is written with its schema and its data, so large sets produce large
            ' requests.
            Dim results() As Object = Me.Invoke("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginSaveXMLDataSet(ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndSaveXMLDataSet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [SaveXMLDataSetAsync](ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short)
            Me.[SaveXMLDataSetAsync](XMLfile, XMLDataSet, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [SaveXMLDataSetAsync](ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.SaveXMLDataSetOperationCompleted Is Nothing) Then
                Me.SaveXMLDataSetOperationCompleted = AddressOf Me.OnSaveXMLDataSetOperationCompleted
            End If
            Me.InvokeAsync("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey}, Me.SaveXMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveXMLDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveXMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveXMLDataSetCompleted(Me, New SaveXMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XMLTableData is a String, unlike SaveXMLDataSet, which sends a DataSet. The caller must
        ''' serialize the table into that string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/SaveXMLDataTable", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [SaveXMLDataTable](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short) As String
            ' The order is file name, table name, table content already serialized to text, then
            ' key. Because values are matched by position, the two String arguments in the middle
            ' must not be swapped.
            Dim results() As Object = Me.Invoke("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginSaveXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndSaveXMLDataTable(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [SaveXMLDataTableAsync](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short)
            Me.[SaveXMLDataTableAsync](XMLfile, XMLTableName, XMLTableData, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [SaveXMLDataTableAsync](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.SaveXMLDataTableOperationCompleted Is Nothing) Then
                Me.SaveXMLDataTableOperationCompleted = AddressOf Me.OnSaveXMLDataTableOperationCompleted
            End If
            Me.InvokeAsync("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey}, Me.SaveXMLDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveXMLDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveXMLDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveXMLDataTableCompleted(Me, New SaveXMLDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetXMLDataTable", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetXMLDataTable](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short) As String
            ' The result is a String, not a DataTable. The caller parses it; the proxy does no
            ' conversion.
            Dim results() As Object = Me.Invoke("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetXMLDataTable(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [GetXMLDataTableAsync](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short)
            Me.[GetXMLDataTableAsync](XMLfile, XMLTableName, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [GetXMLDataTableAsync](ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetXMLDataTableOperationCompleted Is Nothing) Then
                Me.GetXMLDataTableOperationCompleted = AddressOf Me.OnGetXMLDataTableOperationCompleted
            End If
            Me.InvokeAsync("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey}, Me.GetXMLDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXMLDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXMLDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetXMLDataTableCompleted(Me, New GetXMLDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetXMLDataSet", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetXMLDataSet](ByVal XMLfile As String, ByVal ServerKey As Short) As System.Data.DataSet
            ' Unlike GetXMLDataTable, the XML serializer rebuilds the reply into a DataSet, so
            ' both its schema and its rows come from the response.
            Dim results() As Object = Me.Invoke("GetXMLDataSet", New Object() {XMLfile, ServerKey})
            ' The cast throws InvalidCastException only if the response did not deserialize to a
            ' DataSet. A nil result passes through as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetXMLDataSet(ByVal XMLfile As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetXMLDataSet", New Object() {XMLfile, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetXMLDataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub [GetXMLDataSetAsync](ByVal XMLfile As String, ByVal ServerKey As Short)
            Me.[GetXMLDataSetAsync](XMLfile, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [GetXMLDataSetAsync](ByVal XMLfile As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetXMLDataSetOperationCompleted Is Nothing) Then
                Me.GetXMLDataSetOperationCompleted = AddressOf Me.OnGetXMLDataSetOperationCompleted
            End If
            Me.InvokeAsync("GetXMLDataSet", New Object() {XMLfile, ServerKey}, Me.GetXMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXMLDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetXMLDataSetCompleted(Me, New GetXMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetRootFolder", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetRootFolder](ByVal ServerKey As Short) As String
            ' ServerKey is the only argument. The folder string is returned exactly as the server
            ' produced it.
            Dim results() As Object = Me.Invoke("GetRootFolder", New Object() {ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetRootFolder(ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRootFolder", New Object() {ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetRootFolder(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [GetRootFolderAsync](ByVal ServerKey As Short)
            Me.[GetRootFolderAsync](ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [GetRootFolderAsync](ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetRootFolderOperationCompleted Is Nothing) Then
                Me.GetRootFolderOperationCompleted = AddressOf Me.OnGetRootFolderOperationCompleted
            End If
            Me.InvokeAsync("GetRootFolder", New Object() {ServerKey}, Me.GetRootFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRootFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRootFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRootFolderCompleted(Me, New GetRootFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckForNewUpdates", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [CheckForNewUpdates](ByVal ServerKey As Short, ByVal ApplicationName As String) As Object
            ' The return type is Object, so the runtime type is whatever the response carried.
            ' Callers must test it before casting.
            Dim results() As Object = Me.Invoke("CheckForNewUpdates", New Object() {ServerKey, ApplicationName})
            ' results(0) is returned without a cast. With literal encoding and an Object return, a
            ' reply element that carries no type attribute is read by the XML serializer as an
            ' array of XmlNode, not as a String or a Boolean.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Here ServerKey comes first and ApplicationName second, unlike most operations in this
        ''' class, which put ServerKey later. Values are matched by position, so this order must be
        ''' kept when editing.
        ''' </summary>
        Public Function BeginCheckForNewUpdates(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckForNewUpdates", New Object() {ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndCheckForNewUpdates(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Like the blocking form, this returns the raw Object, so callers of
            ' EndCheckForNewUpdates need the same type test.
            Return results(0)
        End Function
        
        Public Overloads Sub [CheckForNewUpdatesAsync](ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.[CheckForNewUpdatesAsync](ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub [CheckForNewUpdatesAsync](ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.CheckForNewUpdatesOperationCompleted Is Nothing) Then
                Me.CheckForNewUpdatesOperationCompleted = AddressOf Me.OnCheckForNewUpdatesOperationCompleted
            End If
            Me.InvokeAsync("CheckForNewUpdates", New Object() {ServerKey, ApplicationName}, Me.CheckForNewUpdatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckForNewUpdatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckForNewUpdatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckForNewUpdatesCompleted(Me, New CheckForNewUpdatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetNamesXMLUpdateHeaders", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetNamesXMLUpdateHeaders](ByVal ServerKey As Short, ByVal ApplicationName As String) As String
            ' Takes the same two arguments in the same order as CheckForNewUpdates, but the reply
            ' is cast to String rather than returned as Object.
            Dim results() As Object = Me.Invoke("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetNamesXMLUpdateHeaders(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndGetNamesXMLUpdateHeaders(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [GetNamesXMLUpdateHeadersAsync](ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.[GetNamesXMLUpdateHeadersAsync](ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub [GetNamesXMLUpdateHeadersAsync](ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.GetNamesXMLUpdateHeadersOperationCompleted Is Nothing) Then
                Me.GetNamesXMLUpdateHeadersOperationCompleted = AddressOf Me.OnGetNamesXMLUpdateHeadersOperationCompleted
            End If
            Me.InvokeAsync("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName}, Me.GetNamesXMLUpdateHeadersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNamesXMLUpdateHeadersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNamesXMLUpdateHeadersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNamesXMLUpdateHeadersCompleted(Me, New GetNamesXMLUpdateHeadersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckConnectionToServer", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [CheckConnectionToServer](ByVal ServerKey As Short) As Short
            ' An unreachable server does not make this return 0. The call blocks until the Timeout
            ' inherited from the base class elapses or the connection fails, and then it throws.
            Dim results() As Object = Me.Invoke("CheckConnectionToServer", New Object() {ServerKey})
            ' If results(0) were Nothing, CType would return 0 rather than throw. A result of 0
            ' therefore cannot be told apart from a missing value.
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' The Begin form is the way to probe the server without blocking the calling thread. A
        ''' slow or missing server shows up only when EndCheckConnectionToServer is called.
        ''' </summary>
        Public Function BeginCheckConnectionToServer(ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckConnectionToServer", New Object() {ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndCheckConnectionToServer(ByVal asyncResult As System.IAsyncResult) As Short
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Short)
        End Function
        
        Public Overloads Sub [CheckConnectionToServerAsync](ByVal ServerKey As Short)
            Me.[CheckConnectionToServerAsync](ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [CheckConnectionToServerAsync](ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.CheckConnectionToServerOperationCompleted Is Nothing) Then
                Me.CheckConnectionToServerOperationCompleted = AddressOf Me.OnCheckConnectionToServerOperationCompleted
            End If
            Me.InvokeAsync("CheckConnectionToServer", New Object() {ServerKey}, Me.CheckConnectionToServerOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckConnectionToServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckConnectionToServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckConnectionToServerCompleted(Me, New CheckConnectionToServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Every parameter is Object, so each value is sent with the runtime type of what is
        ''' actually passed. Unlike the other operations, ServerKey here is not forced to Short. A
        ''' value of a type the XML serializer does not know fails while the request is being built.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/UploadFile", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UploadFile](ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object) As String
            ' A Byte array passed as StreamData is written as base64 text, which is about a third
            ' larger than the data: a 30000-byte file becomes 40000 characters in the request
            ' body.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The same runtime typing applies to the Begin form. Pass the same types here as to the
        ''' blocking call.
        ''' </summary>
        Public Function BeginUploadFile(ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub [UploadFileAsync](ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object)
            Me.[UploadFileAsync](StreamData, filename, ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub [UploadFileAsync](ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' The four Object arguments go into the array unchanged, so the runtime types the
            ' caller chose are what reach the serializer.
            Me.InvokeAsync("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/DownloadFile", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [DownloadFile](ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String) As Object
            ' ServerKey sits between filename and ApplicationName here. Values are matched by
            ' position, so that order must be kept.
            Dim results() As Object = Me.Invoke("DownloadFile", New Object() {filename, ServerKey, ApplicationName})
            ' The reply is returned as Object with no cast. The caller must find out whether it
            ' holds a Byte array, text or XML nodes before using it.
            Return results(0)
        End Function
        
        Public Function BeginDownloadFile(ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadFile", New Object() {filename, ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndDownloadFile(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub [DownloadFileAsync](ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.[DownloadFileAsync](filename, ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub [DownloadFileAsync](ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.DownloadFileOperationCompleted Is Nothing) Then
                Me.DownloadFileOperationCompleted = AddressOf Me.OnDownloadFileOperationCompleted
            End If
            Me.InvokeAsync("DownloadFile", New Object() {filename, ServerKey, ApplicationName}, Me.DownloadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadFileCompleted(Me, New DownloadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckIfFileExists", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [CheckIfFileExists](ByVal filename As String, ByVal ServerKey As Short) As Object
            Dim results() As Object = Me.Invoke("CheckIfFileExists", New Object() {filename, ServerKey})
            ' The answer is not cast to Boolean. CBool on an XmlNode array throws
            ' InvalidCastException, so test the runtime type before treating the result as true or
            ' false.
            Return results(0)
        End Function
        
        Public Function BeginCheckIfFileExists(ByVal filename As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckIfFileExists", New Object() {filename, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndCheckIfFileExists(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub [CheckIfFileExistsAsync](ByVal filename As String, ByVal ServerKey As Short)
            Me.[CheckIfFileExistsAsync](filename, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [CheckIfFileExistsAsync](ByVal filename As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.CheckIfFileExistsOperationCompleted Is Nothing) Then
                Me.CheckIfFileExistsOperationCompleted = AddressOf Me.OnCheckIfFileExistsOperationCompleted
            End If
            Me.InvokeAsync("CheckIfFileExists", New Object() {filename, ServerKey}, Me.CheckIfFileExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckIfFileExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckIfFileExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIfFileExistsCompleted(Me, New CheckIfFileExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Offset and BytesCnt travel as strings, so callers format the numbers themselves. For
        ''' example, 65536 is sent as "65536".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/DownloadBytes", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [DownloadBytes](ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short) As Object
            ' Nothing here checks that Offset and BytesCnt hold numbers. Any text, including an
            ' empty string, is sent exactly as given.
            Dim results() As Object = Me.Invoke("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey})
            Return results(0)
        End Function
        
        Public Function BeginDownloadBytes(ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndDownloadBytes(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub [DownloadBytesAsync](ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short)
            Me.[DownloadBytesAsync](FileName, Offset, BytesCnt, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [DownloadBytesAsync](ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.DownloadBytesOperationCompleted Is Nothing) Then
                Me.DownloadBytesOperationCompleted = AddressOf Me.OnDownloadBytesOperationCompleted
            End If
            Me.InvokeAsync("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey}, Me.DownloadBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadBytesCompleted(Me, New DownloadBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetFileBytes", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetFileBytes](ByVal FileName As String, ByVal ServerKey As Short) As Object
            ' Only the file name and key are sent, with no offset or count. The whole result
            ' therefore arrives in one reply and is deserialized into memory as a single object.
            Dim results() As Object = Me.Invoke("GetFileBytes", New Object() {FileName, ServerKey})
            Return results(0)
        End Function
        
        Public Function BeginGetFileBytes(ByVal FileName As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetFileBytes", New Object() {FileName, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetFileBytes(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub [GetFileBytesAsync](ByVal FileName As String, ByVal ServerKey As Short)
            Me.[GetFileBytesAsync](FileName, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub [GetFileBytesAsync](ByVal FileName As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetFileBytesOperationCompleted Is Nothing) Then
                Me.GetFileBytesOperationCompleted = AddressOf Me.OnGetFileBytesOperationCompleted
            End If
            Me.InvokeAsync("GetFileBytes", New Object() {FileName, ServerKey}, Me.GetFileBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileBytesCompleted(Me, New GetFileBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' userState must be the same object that was passed to the ...Async call being cancelled.
        ''' Blocking calls and Begin/End calls cannot be cancelled this way.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' A cancelled call still completes through its On...OperationCompleted handler with
            ' Cancelled set. Reading e.Result in that handler then throws
            ' InvalidOperationException.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host is localhost, compared without regard to case, and the
        ''' port is 1024 or above. Both the constructor and the Url setter use this test to decide
        ''' about default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local rather than being passed to System.Uri.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False here also keeps the Url setter's first test False while the base
                ' Url is still unset, so a first assignment never withdraws credentials.
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, so Url must
            ' be absolute. This code runs from the constructor and from every Url assignment made
            ' through this class.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port, or the scheme's default when none is written.
            ' localhost:8080 gives 8080 and returns True. localhost with no port on http gives 80
            ' and returns False. A loopback IP address written as digits returns False, because
            ' only the host name localhost matches.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other host, or localhost below port 1024, falls through to False. The Url setter
            ' and the constructor both treat that as a remote service.
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handlers of GetDateNowCompleted take this signature. sender is the UpdateService instance
    ''' that made the call.
    ''' </summary>
    Public Delegate Sub GetDateNowCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateNowCompletedEventArgs)

    Partial Public Class GetDateNowCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the array from InvokeCompletedEventArgs.Results. Element 0 is the return value,
        ''' and it is read only through Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly. The proxy builds one instance per completed
        ''' GetDateNowAsync call that has a subscriber.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws TargetInvocationException wrapping Error when
                ' the call failed, and InvalidOperationException when it was cancelled. Check
                ' Error and Cancelled first to avoid an exception in the handler.
                Me.RaiseExceptionIfNecessary()
                ' Runs only after the check above, so a failed or cancelled call never reaches the
                ' array.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' VerifyUserCompleted handlers receive the same String that VerifyUser would return, together
    ''' with the error state, the cancel state and the caller's userState.
    ''' </summary>
    Public Delegate Sub VerifyUserCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyUserCompletedEventArgs)

    Partial Public Class VerifyUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Kept private, so a handler can reach the value only through Result, after its error and
        ''' cancel check.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub RegisterUserCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterUserCompletedEventArgs)

    Partial Public Class RegisterUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub SaveXMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveXMLDataSetCompletedEventArgs)

    Partial Public Class SaveXMLDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub SaveXMLDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As SaveXMLDataTableCompletedEventArgs)

    Partial Public Class SaveXMLDataTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub GetXMLDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As GetXMLDataTableCompletedEventArgs)

    Partial Public Class GetXMLDataTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub GetXMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As GetXMLDataSetCompletedEventArgs)

    Partial Public Class GetXMLDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class
    Public Delegate Sub GetRootFolderCompletedEventHandler(ByVal sender As Object, ByVal e As GetRootFolderCompletedEventArgs)

    Partial Public Class GetRootFolderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub CheckForNewUpdatesCompletedEventHandler(ByVal sender As Object, ByVal e As CheckForNewUpdatesCompletedEventArgs)

    Partial Public Class CheckForNewUpdatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Same guard as the String results: the check runs before the array is touched.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to Object changes nothing. The value is the raw deserialized reply, so
                ' handlers need the same type test as callers of CheckForNewUpdates.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    Public Delegate Sub GetNamesXMLUpdateHeadersCompletedEventHandler(ByVal sender As Object, ByVal e As GetNamesXMLUpdateHeadersCompletedEventArgs)

    Partial Public Class GetNamesXMLUpdateHeadersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub CheckConnectionToServerCompletedEventHandler(ByVal sender As Object, ByVal e As CheckConnectionToServerCompletedEventArgs)

    Partial Public Class CheckConnectionToServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Short
            Get
                Me.RaiseExceptionIfNecessary()
                ' Because the check runs first, reading Result after an error throws rather than
                ' giving 0. A 0 seen here came from the reply itself.
                Return CType(Me.results(0), Short)
            End Get
        End Property
    End Class
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)

    Partial Public Class UploadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The handler gets only the server's string and userState. It knows which file was
        ''' uploaded only if the caller put that into userState.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    Public Delegate Sub DownloadFileCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadFileCompletedEventArgs)

    Partial Public Class DownloadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    Public Delegate Sub CheckIfFileExistsCompletedEventHandler(ByVal sender As Object, ByVal e As CheckIfFileExistsCompletedEventArgs)

    Partial Public Class CheckIfFileExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    Public Delegate Sub DownloadBytesCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadBytesCompletedEventArgs)

    Partial Public Class DownloadBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Each DownloadBytes completion carries one reply. A handler that needs the Offset it
        ''' asked for must pass it in userState, because these args keep no request arguments.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    Public Delegate Sub GetFileBytesCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileBytesCompletedEventArgs)

    Partial Public Class GetFileBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Built by OnGetFileBytesOperationCompleted, the last handler in UpdateService. One
        ''' instance is created for each completion of GetFileBytesAsync that has a subscriber.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' The Object is handed over uncast, so the handler decides how to read it, exactly
                ' as a caller of GetFileBytes would.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class

End Namespace
