Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LOCALHOST
    
    ''' <summary>
    ''' Client for the update and registration service. Each operation comes in three forms: a
    ''' blocking call, a Begin/End pair, and an ...Async method that raises a ...Completed event.
    ''' The SOAP action and both namespaces in every method attribute must match the service
    ''' exactly, or the server rejects or misreads the request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1087.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpdateServiceSoap", [Namespace]:="http://tempuri.org/XJsizerWebService/Service1")>  _
    Public Class UpdateService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one completion delegate, created on the first ...Async call and kept
        ''' for the life of the instance.
        ''' </summary>
        Private GetDateNowOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' VerifyUserAsync is the only method that assigns or reads this field. It stays Nothing on
        ''' an instance that makes only blocking or Begin/End calls.
        ''' </summary>
        Private VerifyUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveXMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveXMLDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXMLDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRootFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckForNewUpdatesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetNamesXMLUpdateHeadersAsync fills this field the first time it runs. Later calls reuse
        ''' the same delegate, so OnGetNamesXMLUpdateHeadersOperationCompleted is the only method it
        ''' ever points at.
        ''' </summary>
        Private GetNamesXMLUpdateHeadersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckConnectionToServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckIfFileExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the last of sixteen completion fields, one for each operation. Each field pairs
        ''' with exactly one private On...OperationCompleted method and one ...Async overload.
        ''' </summary>
        Private GetFileBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is True once UseDefaultCredentials has been assigned through this class, or when
        ''' construction started from a non-local URL. Only the constructor's local branch leaves it
        ''' False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The steps run in a fixed order. Url is assigned first, then the local test reads the new
        ''' base Url back through Me.Url, then one of the two branches settles the flag. Every path
        ''' leaves the flag decided before the constructor returns.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs before any line below. The shadowed Url setter therefore
            ' already sees the base's initial Url and UseDefaultCredentials values.
            MyBase.New
            ' The endpoint comes from application settings, so pointing the client elsewhere is a
            ' settings change. This goes through the shadowed Url setter while the flag is still
            ' False.
            Me.Url = Global.XJsizer.My.MySettings.Default.XJsizer_LOCALHOST_UpdateService
            ' A URL on host localhost with a port of 1024 or above is taken as a local development
            ' server. For that URL the current Windows credentials are sent by default.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' For example, a settings URL with host localhost and port 8080 passes the test,
                ' since 8080 is at least 1024. The client then starts with UseDefaultCredentials
                ' True.
                Me.UseDefaultCredentials = true
                ' The assignment above goes through the shadowed UseDefaultCredentials setter, and
                ' that setter marks the flag as set explicitly. This line must come after it to
                ' clear the flag again. If it is removed or moved above, a later switch to a
                ' remote Url keeps sending the current Windows credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other starting URL the credentials setting counts as already chosen, so
                ' later Url changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This is also Shadows. Setting Url through a base-class reference skips the credentials
        ''' check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads go straight to the base property. A URL written through a base-class
                ' reference therefore shows up here as well.
                Return MyBase.Url
            End Get
            Set
                ' This tests the current base Url before the assignment below replaces it. Default
                ' credentials are turned off only when three things hold: the URL moves from a
                ' local development address to a non-local one, and no caller has ever assigned
                ' UseDefaultCredentials. If the assignment moved above this check, the new URL
                ' would be tested against itself and the reset would never run.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, not the shadowed one, so the flag
                    ' stays False. A later move back to a local URL and out again behaves the same
                    ' way.
                    MyBase.UseDefaultCredentials = false
                End If
                ' AndAlso stops at the first False. The new value is tested only when the current
                ' URL is local and the flag is False, so only in that case can a malformed value
                ' throw before this assignment.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' This uses Shadows, not Overrides, so the flag is tracked only when the property is
        ''' reached through an UpdateService reference. Code holding this object in a
        ''' SoapHttpClientProtocol variable writes the base property directly and leaves the flag
        ''' unchanged.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Like Url, this getter reads the base property. The explicit-set flag plays no
                ' part in reading.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value changes first. The Url setter later looks only at the flag, never
                ' at this value, when it decides whether to reset credentials.
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, False as well as True. After it, the Url
                ' setter never changes the credentials again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run only for calls started with GetDateNowAsync. Blocking calls and Begin/End
        ''' calls never raise this event.
        ''' </summary>
        Public Event GetDateNowCompleted As GetDateNowCompletedEventHandler
        
        ''' <summary>
        ''' Handlers receive VerifyUserCompletedEventArgs. Its Result property gives the reply
        ''' string, or throws if the call failed or was cancelled.
        ''' </summary>
        Public Event VerifyUserCompleted As VerifyUserCompletedEventHandler
        
        Public Event RegisterUserCompleted As RegisterUserCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each SaveXMLDataSetAsync call that completes, fails or is cancelled, as
        ''' long as a handler is attached at that moment.
        ''' </summary>
        Public Event SaveXMLDataSetCompleted As SaveXMLDataSetCompletedEventHandler
        
        Public Event SaveXMLDataTableCompleted As SaveXMLDataTableCompletedEventHandler
        
        Public Event GetXMLDataTableCompleted As GetXMLDataTableCompletedEventHandler
        
        ''' <summary>
        ''' For this event, Result on the args is a DataSet, not a String.
        ''' </summary>
        Public Event GetXMLDataSetCompleted As GetXMLDataSetCompletedEventHandler
        
        Public Event GetRootFolderCompleted As GetRootFolderCompletedEventHandler
        
        ''' <summary>
        ''' For this event, Result is an Object with no conversion applied, the same as the blocking
        ''' CheckForNewUpdates.
        ''' </summary>
        Public Event CheckForNewUpdatesCompleted As CheckForNewUpdatesCompletedEventHandler
        
        Public Event GetNamesXMLUpdateHeadersCompleted As GetNamesXMLUpdateHeadersCompletedEventHandler
        
        ''' <summary>
        ''' For this event, Result is a Short. A reply without a value reads as 0.
        ''' </summary>
        Public Event CheckConnectionToServerCompleted As CheckConnectionToServerCompletedEventHandler
        
        ''' <summary>
        ''' The args for this event carry the upload's String reply in Result, whatever runtime
        ''' types the four arguments had.
        ''' </summary>
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event DownloadFileCompleted As DownloadFileCompletedEventHandler
        
        Public Event CheckIfFileExistsCompleted As CheckIfFileExistsCompletedEventHandler
        
        ''' <summary>
        ''' Each raise covers one DownloadBytesAsync call. Reading a file in several parts therefore
        ''' raises this event once per part.
        ''' </summary>
        Public Event DownloadBytesCompleted As DownloadBytesCompletedEventHandler
        
        ''' <summary>
        ''' For this event, Result is the whole file's content as an Object, delivered in one
        ''' completion.
        ''' </summary>
        Public Event GetFileBytesCompleted As GetFileBytesCompletedEventHandler
        
        ''' <summary>
        ''' The first attribute argument is the SOAPAction header value. RequestNamespace and
        ''' ResponseNamespace set the namespace of the wrapper elements. Wrapped with Literal means
        ''' each parameter becomes a child element inside one element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetDateNow", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDateNow() As String
            ' Invoke looks up this method's SOAP settings by the name in the string. The string
            ' must therefore equal the name of the method carrying the attribute, or the call
            ' fails when it runs. New Object(-1) {} is a zero-length array, because VB array
            ' bounds give the upper index. The call blocks the calling thread until the reply
            ' arrives or Timeout expires, which is 100 seconds by default. On the Windows Forms UI
            ' thread this freezes the form. A SOAP fault from the server is thrown as
            ' SoapException.
            Dim results() As Object = Me.Invoke("GetDateNow", New Object(-1) {})
            ' With no return element in the reply, results(0) is Nothing, and this returns Nothing
            ' rather than throwing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' asyncState is never sent to the server; it comes back only as IAsyncResult.AsyncState.
        ''' callback may be Nothing, in which case the caller waits on the returned IAsyncResult or
        ''' calls EndGetDateNow directly.
        ''' </summary>
        Public Function BeginGetDateNow(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair every Begin call with its End call. The return value and any exception, such as
            ' a SOAP fault, are available only from End.
            Return Me.BeginInvoke("GetDateNow", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' asyncResult must be the object that BeginGetDateNow returned. EndInvoke uses it to find
        ''' the reply of that particular call.
        ''' </summary>
        Public Function EndGetDateNow(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke waits if the call has not finished yet, and rethrows any failure of the
            ' call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The cast matches the blocking version, so both paths return the same value for the
            ' same reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This passes Nothing as userState, so the call cannot be singled out later with
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub GetDateNowAsync()
            Me.GetDateNowAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload, the one-argument overload and OnGetDateNowOperationCompleted form the
        ''' event-based path. That path works apart from the Begin/End pair and shares none of its
        ''' state.
        ''' </summary>
        Public Overloads Sub GetDateNowAsync(ByVal userState As Object)
            If (Me.GetDateNowOperationCompleted Is Nothing) Then
                ' The delegate is created on first use and reused for every later call of this
                ' operation.
                Me.GetDateNowOperationCompleted = AddressOf Me.OnGetDateNowOperationCompleted
            End If
            ' InvokeAsync returns at once. The completion delegate is posted through the
            ' synchronization context captured at this call. When started from the Windows Forms
            ' UI thread, the Completed event therefore runs on that thread. A userState object
            ' already used by another pending call on this instance makes the call throw, so each
            ' concurrent call needs its own object.
            Me.InvokeAsync("GetDateNow", New Object(-1) {}, Me.GetDateNowOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is typed Object to fit SendOrPostCallback. The cast below relies on the base class
        ''' passing an InvokeCompletedEventArgs for every completion.
        ''' </summary>
        Private Sub OnGetDateNowOperationCompleted(ByVal arg As Object)
            ' GetDateNowCompletedEvent is the hidden field behind the event in VB. With no handler
            ' attached, the result and any error of the call are discarded without notice.
            If (Not (Me.GetDateNowCompletedEvent) Is Nothing) Then
                ' Results, Error, Cancelled and UserState are handed to a typed args object. The
                ' handler then reads a String through Result instead of indexing an Object array.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures are not thrown here. The exception travels to the handler in
                ' invokeArgs.Error, and a cancelled call is flagged in invokeArgs.Cancelled.
                RaiseEvent GetDateNowCompleted(Me, New GetDateNowCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The argument array is matched position by position to this method's parameters, so its
        ''' order must follow the signature. ServerKey is sent as a 16-bit short, so its value must
        ''' lie between -32768 and 32767.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/VerifyUser", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifyUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short) As String
            ' results(0) holds the reply's return value. A missing value comes back as Nothing.
            Dim results() As Object = Me.Invoke("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey})
            ' This is a plain cast of the reply string. EndVerifyUser and
            ' VerifyUserCompletedEventArgs.Result apply the same conversion, so all three forms
            ' agree.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The four service arguments come first, then callback and asyncState. Every Begin method
        ''' in this class follows that layout.
        ''' </summary>
        Public Function BeginVerifyUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The order REPinfo, RegistryCode, SoftwareVersion, ServerKey must match VerifyUser
            ' and VerifyUserAsync, because all three send to the same server operation.
            Return Me.BeginInvoke("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndVerifyUser(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' If the call failed, EndInvoke throws before this line, so the cast runs only on a
            ' successful reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This forwards with userState Nothing. To cancel a VerifyUser call later, use the
        ''' five-argument overload with its own object instead.
        ''' </summary>
        Public Overloads Sub VerifyUserAsync(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short)
            Me.VerifyUserAsync(REPinfo, RegistryCode, SoftwareVersion, ServerKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged as e.UserState. One handler can therefore tell apart
        ''' several VerifyUser calls that are pending at the same time.
        ''' </summary>
        Public Overloads Sub VerifyUserAsync(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.VerifyUserOperationCompleted Is Nothing) Then
                Me.VerifyUserOperationCompleted = AddressOf Me.OnVerifyUserOperationCompleted
            End If
            Me.InvokeAsync("VerifyUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, Me.VerifyUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnVerifyUserOperationCompleted(ByVal arg As Object)
            ' This reads the event's backing field directly. RaiseEvent with no handlers would
            ' also do nothing, so the check mainly avoids building the args object.
            If (Not (Me.VerifyUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler's sender is this UpdateService instance, so one handler can serve
                ' several clients and still know which one finished.
                RaiseEvent VerifyUserCompleted(Me, New VerifyUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameters are the same as for VerifyUser and are sent in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/RegisterUser", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short) As String
            ' The argument layout is the same as VerifyUser, but the operation name differs. The
            ' string here alone decides which server operation runs with these four values.
            Dim results() As Object = Me.Invoke("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin returns at once. The request goes on in the background until EndRegisterUser
        ''' collects its result or its failure.
        ''' </summary>
        Public Function BeginRegisterUser(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndRegisterUser(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' If the call failed, EndInvoke throws first, so this cast only ever sees a completed
            ' reply.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegisterUserAsync(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short)
            Me.RegisterUserAsync(REPinfo, RegistryCode, SoftwareVersion, ServerKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' This uses its own RegisterUserOperationCompleted delegate. RegisterUserCompleted never
        ''' fires for a VerifyUser call, even though both operations take the same arguments.
        ''' </summary>
        Public Overloads Sub RegisterUserAsync(ByVal REPinfo As String, ByVal RegistryCode As String, ByVal SoftwareVersion As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.RegisterUserOperationCompleted Is Nothing) Then
                Me.RegisterUserOperationCompleted = AddressOf Me.OnRegisterUserOperationCompleted
            End If
            Me.InvokeAsync("RegisterUser", New Object() {REPinfo, RegistryCode, SoftwareVersion, ServerKey}, Me.RegisterUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RegisterUserCompletedEventArgs is built from the same four values as the other
                ' operations' args, so handlers of every operation follow the same pattern.
                RaiseEvent RegisterUserCompleted(Me, New RegisterUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole DataSet is written into the request together with its schema, so its size
        ''' drives the size and duration of the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/SaveXMLDataSet", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveXMLDataSet(ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short) As String
            ' XMLfile comes first and ServerKey last, with the DataSet between them. The DataSet
            ' is placed in the argument array by reference; nothing here copies it.
            Dim results() As Object = Me.Invoke("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey})
            ' The reply is a String, not a DataSet, even though a DataSet was sent.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The DataSet is serialized when the request is sent, not at this call. Changing it before
        ''' End is called can change what is sent.
        ''' </summary>
        Public Function BeginSaveXMLDataSet(ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This returns the server's string reply. What that string means is decided by the
        ''' service.
        ''' </summary>
        Public Function EndSaveXMLDataSet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveXMLDataSetAsync(ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short)
            Me.SaveXMLDataSetAsync(XMLfile, XMLDataSet, ServerKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' While the call is pending, the same DataSet object may still be read for serialization.
        ''' Leave it unchanged until SaveXMLDataSetCompleted fires.
        ''' </summary>
        Public Overloads Sub SaveXMLDataSetAsync(ByVal XMLfile As String, ByVal XMLDataSet As System.Data.DataSet, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.SaveXMLDataSetOperationCompleted Is Nothing) Then
                Me.SaveXMLDataSetOperationCompleted = AddressOf Me.OnSaveXMLDataSetOperationCompleted
            End If
            Me.InvokeAsync("SaveXMLDataSet", New Object() {XMLfile, XMLDataSet, ServerKey}, Me.SaveXMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveXMLDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveXMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result on these args returns the same String that the blocking SaveXMLDataSet
                ' returns.
                RaiseEvent SaveXMLDataSetCompleted(Me, New SaveXMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XMLTableData is sent as one string. Any XML inside it is escaped as text, not nested as
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/SaveXMLDataTable", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short) As String
            ' Four arguments in order: file, table name, table text, ServerKey. Unlike the DataSet
            ' variant, the table travels as plain text and the table name is given separately.
            Dim results() As Object = Me.Invoke("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginSaveXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Only strings and the key are sent. The caller must already have turned the table
            ' into the XMLTableData text.
            Return Me.BeginInvoke("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndSaveXMLDataTable(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The result is the server's String reply, or Nothing if the reply held no value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveXMLDataTableAsync(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short)
            ' This forwards with userState Nothing, like every short ...Async overload in this
            ' class.
            Me.SaveXMLDataTableAsync(XMLfile, XMLTableName, XMLTableData, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub SaveXMLDataTableAsync(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal XMLTableData As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.SaveXMLDataTableOperationCompleted Is Nothing) Then
                Me.SaveXMLDataTableOperationCompleted = AddressOf Me.OnSaveXMLDataTableOperationCompleted
            End If
            ' A new argument array is built on each call. Changing the caller's string variables
            ' afterwards has no effect on what is sent, since strings are immutable.
            Me.InvokeAsync("SaveXMLDataTable", New Object() {XMLfile, XMLTableName, XMLTableData, ServerKey}, Me.SaveXMLDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveXMLDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveXMLDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveXMLDataTableCompleted(Me, New SaveXMLDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The table is returned as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetXMLDataTable", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short) As String
            ' Takes the same first two arguments as SaveXMLDataTable but no table text, and
            ' returns a String.
            Dim results() As Object = Me.Invoke("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey})
            ' A reply with no return element gives Nothing, not an empty string, so a caller
            ' should test for both.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetXMLDataTable(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array matches the blocking call exactly: XMLfile, XMLTableName,
            ' ServerKey.
            Return Me.BeginInvoke("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetXMLDataTable(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetXMLDataTableAsync(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short)
            Me.GetXMLDataTableAsync(XMLfile, XMLTableName, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub GetXMLDataTableAsync(ByVal XMLfile As String, ByVal XMLTableName As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetXMLDataTableOperationCompleted Is Nothing) Then
                Me.GetXMLDataTableOperationCompleted = AddressOf Me.OnGetXMLDataTableOperationCompleted
            End If
            ' Completion goes through OnGetXMLDataTableOperationCompleted, which raises
            ' GetXMLDataTableCompleted only if a handler is attached.
            Me.InvokeAsync("GetXMLDataTable", New Object() {XMLfile, XMLTableName, ServerKey}, Me.GetXMLDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXMLDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXMLDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetXMLDataTableCompleted(Me, New GetXMLDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is read back as a complete DataSet, schema included. A Nothing reply casts to
        ''' Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetXMLDataSet", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXMLDataSet(ByVal XMLfile As String, ByVal ServerKey As Short) As System.Data.DataSet
            ' Only the file name and key are sent. The whole DataSet travels in the reply.
            Dim results() As Object = Me.Invoke("GetXMLDataSet", New Object() {XMLfile, ServerKey})
            ' If the reply value is not a DataSet, this cast throws InvalidCastException on the
            ' calling thread.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetXMLDataSet(ByVal XMLfile As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetXMLDataSet", New Object() {XMLfile, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetXMLDataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This is the same cast as the blocking method. A failed call throws from EndInvoke
            ' before the cast is reached.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetXMLDataSetAsync(ByVal XMLfile As String, ByVal ServerKey As Short)
            Me.GetXMLDataSetAsync(XMLfile, ServerKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The reply is fully read into a DataSet before GetXMLDataSetCompleted is raised, so a
        ''' large set delays the event.
        ''' </summary>
        Public Overloads Sub GetXMLDataSetAsync(ByVal XMLfile As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetXMLDataSetOperationCompleted Is Nothing) Then
                Me.GetXMLDataSetOperationCompleted = AddressOf Me.OnGetXMLDataSetOperationCompleted
            End If
            Me.InvokeAsync("GetXMLDataSet", New Object() {XMLfile, ServerKey}, Me.GetXMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXMLDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result on these args applies the same DataSet cast when the handler reads it.
                RaiseEvent GetXMLDataSetCompleted(Me, New GetXMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The root folder name is returned as a string, and Nothing when the reply holds none.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetRootFolder", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRootFolder(ByVal ServerKey As Short) As String
            ' The only argument is ServerKey, wrapped in a one-element array.
            Dim results() As Object = Me.Invoke("GetRootFolder", New Object() {ServerKey})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetRootFolder(ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Even with one argument, the array form is required, because BeginInvoke takes the
            ' parameters as an Object array.
            Return Me.BeginInvoke("GetRootFolder", New Object() {ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetRootFolder(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing comes back when the reply has no folder value, the same as the blocking
            ' call.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetRootFolderAsync(ByVal ServerKey As Short)
            Me.GetRootFolderAsync(ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub GetRootFolderAsync(ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetRootFolderOperationCompleted Is Nothing) Then
                Me.GetRootFolderOperationCompleted = AddressOf Me.OnGetRootFolderOperationCompleted
            End If
            ' Completion goes through OnGetRootFolderOperationCompleted, and the handler reads the
            ' folder name from e.Result.
            Me.InvokeAsync("GetRootFolder", New Object() {ServerKey}, Me.GetRootFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRootFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRootFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRootFolderCompleted(Me, New GetRootFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return is left as Object, so the caller has to check its runtime type. An element
        ''' without a type attribute arrives as XML nodes instead of a plain value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckForNewUpdates", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckForNewUpdates(ByVal ServerKey As Short, ByVal ApplicationName As String) As Object
            ' ServerKey comes first here, then ApplicationName. GetNamesXMLUpdateHeaders takes the
            ' same two arguments in the same order.
            Dim results() As Object = Me.Invoke("CheckForNewUpdates", New Object() {ServerKey, ApplicationName})
            ' No conversion is applied here. Whatever the XML serializer produced is handed on
            ' unchanged.
            Return results(0)
        End Function
        
        Public Function BeginCheckForNewUpdates(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument order as the blocking call. Keeping the two in step matters, because
            ' the server matches parameters by position in the wrapped element.
            Return Me.BeginInvoke("CheckForNewUpdates", New Object() {ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndCheckForNewUpdates(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The value is returned as it is. A caller expecting a particular type should test it
            ' with TypeOf before converting.
            Return results(0)
        End Function
        
        Public Overloads Sub CheckForNewUpdatesAsync(ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.CheckForNewUpdatesAsync(ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub CheckForNewUpdatesAsync(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.CheckForNewUpdatesOperationCompleted Is Nothing) Then
                Me.CheckForNewUpdatesOperationCompleted = AddressOf Me.OnCheckForNewUpdatesOperationCompleted
            End If
            ' The event args' Result hands on the same unconverted Object that
            ' EndCheckForNewUpdates returns.
            Me.InvokeAsync("CheckForNewUpdates", New Object() {ServerKey, ApplicationName}, Me.CheckForNewUpdatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckForNewUpdatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckForNewUpdatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckForNewUpdatesCompleted(Me, New CheckForNewUpdatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The header names are returned as a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetNamesXMLUpdateHeaders", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNamesXMLUpdateHeaders(ByVal ServerKey As Short, ByVal ApplicationName As String) As String
            ' Same two arguments in the same order as CheckForNewUpdates, but this reply is cast
            ' to String instead of left as Object.
            Dim results() As Object = Me.Invoke("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName})
            ' Nothing is returned when the reply holds no value; any separator inside the string
            ' is set by the service.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetNamesXMLUpdateHeaders(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndGetNamesXMLUpdateHeaders(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetNamesXMLUpdateHeadersAsync(ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.GetNamesXMLUpdateHeadersAsync(ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub GetNamesXMLUpdateHeadersAsync(ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.GetNamesXMLUpdateHeadersOperationCompleted Is Nothing) Then
                Me.GetNamesXMLUpdateHeadersOperationCompleted = AddressOf Me.OnGetNamesXMLUpdateHeadersOperationCompleted
            End If
            ' Completion goes through OnGetNamesXMLUpdateHeadersOperationCompleted, and the
            ' handler reads the string from e.Result.
            Me.InvokeAsync("GetNamesXMLUpdateHeaders", New Object() {ServerKey, ApplicationName}, Me.GetNamesXMLUpdateHeadersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNamesXMLUpdateHeadersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNamesXMLUpdateHeadersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNamesXMLUpdateHeadersCompleted(Me, New GetNamesXMLUpdateHeadersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The status travels as a short.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckConnectionToServer", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckConnectionToServer(ByVal ServerKey As Short) As Short
            ' Only ServerKey is sent, so the call mainly tests whether a round trip to the service
            ' succeeds.
            Dim results() As Object = Me.Invoke("CheckConnectionToServer", New Object() {ServerKey})
            ' A Nothing in results(0) converts to 0 in VB, which reads the same as a server reply
            ' of 0.
            Return CType(results(0),Short)
        End Function
        
        Public Function BeginCheckConnectionToServer(ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' A server that cannot be reached shows up as an exception from
            ' EndCheckConnectionToServer, not as a returned number.
            Return Me.BeginInvoke("CheckConnectionToServer", New Object() {ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndCheckConnectionToServer(ByVal asyncResult As System.IAsyncResult) As Short
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same rule as the blocking call: no value gives 0.
            Return CType(results(0),Short)
        End Function
        
        Public Overloads Sub CheckConnectionToServerAsync(ByVal ServerKey As Short)
            Me.CheckConnectionToServerAsync(ServerKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' In the event form, an unreachable server appears as e.Error. Reading e.Result then
        ''' throws rather than returning 0.
        ''' </summary>
        Public Overloads Sub CheckConnectionToServerAsync(ByVal ServerKey As Short, ByVal userState As Object)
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
        ''' Every parameter here is Object, unlike the other operations. Nothing is checked at
        ''' compile time, and ServerKey is not limited to a short on this call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/UploadFile", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object) As String
            ' The XML serializer writes each argument with its runtime type. A value of a type it
            ' cannot serialize fails while the request is being built, before anything is sent.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName})
            ' Only the reply is typed. It is cast to String like most other operations.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The parameters are Object here too. The runtime types of the four arguments decide how
        ''' each one is written once the request is sent.
        ''' </summary>
        Public Function BeginUploadFile(ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object)
            Me.UploadFileAsync(StreamData, filename, ServerKey, ApplicationName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Because every argument is Object, swapping filename and StreamData still compiles. The
        ''' array order here is the only thing that maps them to the service's parameters.
        ''' </summary>
        Public Overloads Sub UploadFileAsync(ByVal StreamData As Object, ByVal filename As Object, ByVal ServerKey As Object, ByVal ApplicationName As Object, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            Me.InvokeAsync("UploadFile", New Object() {StreamData, filename, ServerKey, ApplicationName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args' Result is a String even though the arguments were untyped.
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The file content comes back as Object, so the caller converts it after checking the
        ''' runtime type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/DownloadFile", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFile(ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String) As Object
            ' filename, ServerKey and ApplicationName are typed here, unlike UploadFile, so
            ' passing the wrong type is caught at compile time.
            Dim results() As Object = Me.Invoke("DownloadFile", New Object() {filename, ServerKey, ApplicationName})
            ' No cast is applied. The Object is whatever the XML serializer built from the reply
            ' element.
            Return results(0)
        End Function
        
        Public Function BeginDownloadFile(ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadFile", New Object() {filename, ServerKey, ApplicationName}, callback, asyncState)
        End Function
        
        Public Function EndDownloadFile(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unconverted value as the blocking call. Any exception from the call surfaces
            ' from EndInvoke on the line above.
            Return results(0)
        End Function
        
        Public Overloads Sub DownloadFileAsync(ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String)
            Me.DownloadFileAsync(filename, ServerKey, ApplicationName, Nothing)
        End Sub
        
        Public Overloads Sub DownloadFileAsync(ByVal filename As String, ByVal ServerKey As Short, ByVal ApplicationName As String, ByVal userState As Object)
            If (Me.DownloadFileOperationCompleted Is Nothing) Then
                Me.DownloadFileOperationCompleted = AddressOf Me.OnDownloadFileOperationCompleted
            End If
            ' Whole-file replies arrive in one completion, so DownloadFileCompleted fires once per
            ' file.
            Me.InvokeAsync("DownloadFile", New Object() {filename, ServerKey, ApplicationName}, Me.DownloadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadFileCompleted(Me, New DownloadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answer is left as Object, so the caller checks its type before using it as a flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/CheckIfFileExists", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIfFileExists(ByVal filename As String, ByVal ServerKey As Short) As Object
            ' Only the file name and key are sent. ApplicationName plays no part in this check.
            Dim results() As Object = Me.Invoke("CheckIfFileExists", New Object() {filename, ServerKey})
            ' The value is returned unconverted. Check TypeOf ... Is Boolean before treating it as
            ' a yes or no answer.
            Return results(0)
        End Function
        
        Public Function BeginCheckIfFileExists(ByVal filename As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckIfFileExists", New Object() {filename, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndCheckIfFileExists(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub CheckIfFileExistsAsync(ByVal filename As String, ByVal ServerKey As Short)
            Me.CheckIfFileExistsAsync(filename, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub CheckIfFileExistsAsync(ByVal filename As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.CheckIfFileExistsOperationCompleted Is Nothing) Then
                Me.CheckIfFileExistsOperationCompleted = AddressOf Me.OnCheckIfFileExistsOperationCompleted
            End If
            ' The handler gets the same unconverted Object through e.Result.
            Me.InvokeAsync("CheckIfFileExists", New Object() {filename, ServerKey}, Me.CheckIfFileExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckIfFileExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckIfFileExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIfFileExistsCompleted(Me, New CheckIfFileExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Offset and BytesCnt are sent as text, so the caller converts the numbers. For example,
        ''' reading 1024 bytes from position 4096 passes "4096" and "1024".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/DownloadBytes", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadBytes(ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short) As Object
            ' The bytes come back as Object and are not converted here.
            Dim results() As Object = Me.Invoke("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey})
            ' For example, reading 10000 bytes in 4096-byte parts uses offsets "0", "4096" and
            ' "8192" with counts "4096", "4096" and "1808", since 10000 minus 8192 is 1808.
            Return results(0)
        End Function
        
        Public Function BeginDownloadBytes(ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The order is FileName, Offset, BytesCnt, ServerKey. The two numeric strings sit side
            ' by side, so swapping them still compiles and sends the count as the offset.
            Return Me.BeginInvoke("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndDownloadBytes(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The result is unconverted, like the blocking call. Each part is fetched and returned
            ' separately.
            Return results(0)
        End Function
        
        Public Overloads Sub DownloadBytesAsync(ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short)
            Me.DownloadBytesAsync(FileName, Offset, BytesCnt, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub DownloadBytesAsync(ByVal FileName As String, ByVal Offset As String, ByVal BytesCnt As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.DownloadBytesOperationCompleted Is Nothing) Then
                Me.DownloadBytesOperationCompleted = AddressOf Me.OnDownloadBytesOperationCompleted
            End If
            ' Several parts can be requested at once only if each call has its own userState
            ' object. The handler then uses e.UserState to tell which part arrived.
            Me.InvokeAsync("DownloadBytes", New Object() {FileName, Offset, BytesCnt, ServerKey}, Me.DownloadBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadBytesCompleted(Me, New DownloadBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole file comes back in one reply. Its size therefore drives memory use and the
        ''' time to the Timeout limit, whereas DownloadBytes fetches a part at a time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XJsizerWebService/Service1/GetFileBytes", RequestNamespace:="http://tempuri.org/XJsizerWebService/Service1", ResponseNamespace:="http://tempuri.org/XJsizerWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileBytes(ByVal FileName As String, ByVal ServerKey As Short) As Object
            ' The result is returned as Object, and the caller checks its runtime type.
            Dim results() As Object = Me.Invoke("GetFileBytes", New Object() {FileName, ServerKey})
            ' The result is unconverted. The whole file arrives in this single value.
            Return results(0)
        End Function
        
        Public Function BeginGetFileBytes(ByVal FileName As String, ByVal ServerKey As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetFileBytes", New Object() {FileName, ServerKey}, callback, asyncState)
        End Function
        
        Public Function EndGetFileBytes(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unconverted value as the blocking call. A reply too slow for Timeout fails in
            ' EndInvoke.
            Return results(0)
        End Function
        
        Public Overloads Sub GetFileBytesAsync(ByVal FileName As String, ByVal ServerKey As Short)
            Me.GetFileBytesAsync(FileName, ServerKey, Nothing)
        End Sub
        
        Public Overloads Sub GetFileBytesAsync(ByVal FileName As String, ByVal ServerKey As Short, ByVal userState As Object)
            If (Me.GetFileBytesOperationCompleted Is Nothing) Then
                Me.GetFileBytesOperationCompleted = AddressOf Me.OnGetFileBytesOperationCompleted
            End If
            ' The completed args carry the whole file in e.Result, so the full content stays in
            ' memory for as long as the args are kept.
            Me.InvokeAsync("GetFileBytes", New Object() {FileName, ServerKey}, Me.GetFileBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileBytesCompleted(Me, New GetFileBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This cancels the pending call started through an ...Async method with the same
        ''' userState. If its Completed event is handled, the event reports Cancelled as True.
        ''' Begin/End calls are not reached by this.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' This shadows the base method with the same signature and only forwards, so calling
            ' it through either reference has the same effect.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' The constructor and the Url setter both use this test. It reads no instance state, so
        ''' the same string always gives the same answer.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' A URL of Nothing counts as not local.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                ' Returning False here keeps a missing URL from reaching the Uri constructor.
                Return false
            End If
            ' A non-empty string that is not an absolute URI makes this constructor throw
            ' UriFormatException. That exception then escapes from the class constructor and from
            ' the Url setter.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Both conditions held, so the URL counts as a local development server.
                Return true
            End If
            ' Any other host, or a port below 1024, counts as not local.
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handlers receive this UpdateService as sender, plus the typed args for one completed
    ''' GetDateNowAsync call.
    ''' </summary>
    Public Delegate Sub GetDateNowCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateNowCompletedEventArgs)

    Partial Public Class GetDateNowCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw Object array from the call. Result reads only index 0, the return value.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so code outside this assembly cannot construct these args.
        ''' OnGetDateNowOperationCompleted builds them from InvokeCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base stores Error, Cancelled and UserState. Handlers can read these directly
            ' without any exception being thrown.
            MyBase.New(exception, cancelled, userState)
            ' The array is stored as given. After a failed or cancelled call it may be Nothing,
            ' which Result never reaches because of the check below.
            Me.results = results
        End Sub

        ''' <summary>
        ''' Reading Result is how a handler gets the reply. Check e.Error and e.Cancelled first to
        ''' avoid the exception described below.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' This throws TargetInvocationException wrapping Error if the call failed,
                ' otherwise InvalidOperationException if it was cancelled. The index below
                ' therefore runs only on success.
                Me.RaiseExceptionIfNecessary()
                ' On success, the array holds the reply value at index 0. Nothing there converts
                ' to a Nothing String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' The same handler shape as GetDateNow, but the args are for VerifyUserAsync calls.
    ''' </summary>
    Public Delegate Sub VerifyUserCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyUserCompletedEventArgs)

    Partial Public Class VerifyUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' As in every args class here, only index 0 of this array is read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend constructor, called from OnVerifyUserOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before the array is touched, as in
                ' GetDateNowCompletedEventArgs.
                Me.RaiseExceptionIfNecessary()
                ' Gives the same String that VerifyUser or EndVerifyUser would return for the same
                ' reply.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers of this delegate receive RegisterUserCompletedEventArgs from RegisterUserAsync
    ''' calls only.
    ''' </summary>
    Public Delegate Sub RegisterUserCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterUserCompletedEventArgs)

    Partial Public Class RegisterUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Only OnRegisterUserOperationCompleted creates these args within the shown code.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Reading e.Result on a failed call throws here, so handlers that only want the
                ' error should read e.Error instead.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the outcome of one SaveXMLDataSetAsync call.
    ''' </summary>
    Public Delegate Sub SaveXMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveXMLDataSetCompletedEventArgs)

    Partial Public Class SaveXMLDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Results holds the reply, not the DataSet that was sent.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' For a cancelled save, this throws InvalidOperationException rather than
                ' returning Nothing.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the outcome of one SaveXMLDataTableAsync call.
    ''' </summary>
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
                ' This throws before the cast when the save failed or was cancelled.
                Me.RaiseExceptionIfNecessary()
                ' The String reply from the server, or Nothing if the reply held no value.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the table text from one GetXMLDataTableAsync call.
    ''' </summary>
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
                ' This throws for a failed or cancelled read before any string is returned.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the DataSet from one GetXMLDataSetAsync call.
    ''' </summary>
    Public Delegate Sub GetXMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As GetXMLDataSetCompletedEventArgs)

    Partial Public Class GetXMLDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' This is the only Result in these classes typed as DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' This throws first for a failed or cancelled call, as in the other args classes.
                Me.RaiseExceptionIfNecessary()
                ' If index 0 holds something other than a DataSet or Nothing, this cast throws
                ' InvalidCastException inside the handler.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the folder name from one GetRootFolderAsync call.
    ''' </summary>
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
                ' This throws for a failed or cancelled call before reading the array.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the unconverted update reply from one CheckForNewUpdatesAsync call.
    ''' </summary>
    Public Delegate Sub CheckForNewUpdatesCompletedEventHandler(ByVal sender As Object, ByVal e As CheckForNewUpdatesCompletedEventArgs)

    Partial Public Class CheckForNewUpdatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Typed as Object, so this property adds no type checking of its own.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to Object performs no conversion. The value is exactly what the serializer
                ' produced.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the header-name string from one GetNamesXMLUpdateHeadersAsync call.
    ''' </summary>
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
                ' This throws for a failed or cancelled call before the cast.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the status from one CheckConnectionToServerAsync call.
    ''' </summary>
    Public Delegate Sub CheckConnectionToServerCompletedEventHandler(ByVal sender As Object, ByVal e As CheckConnectionToServerCompletedEventArgs)

    Partial Public Class CheckConnectionToServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' This is the only Result in these classes typed as a value type, so it can never be
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Short
            Get
                ' This throws first, so a failed connection never reads as the 0 that the cast
                ' below would give.
                Me.RaiseExceptionIfNecessary()
                ' A Nothing at index 0 converts to 0 here, the same as the blocking call.
                Return CType(Me.results(0), Short)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the reply string from one UploadFileAsync call.
    ''' </summary>
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)

    Partial Public Class UploadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' This throws for a failed or cancelled upload before the cast.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the unconverted file content from one DownloadFileAsync call.
    ''' </summary>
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
                ' This throws first; otherwise the Object is returned unconverted.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the unconverted answer from one CheckIfFileExistsAsync call.
    ''' </summary>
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
                ' This throws for a failed or cancelled check, so the handler never mistakes a
                ' failure for a missing file.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive one part of a file from one DownloadBytesAsync call.
    ''' </summary>
    Public Delegate Sub DownloadBytesCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadBytesCompletedEventArgs)

    Partial Public Class DownloadBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The part comes back unconverted, so the handler checks its runtime type before copying
        ''' the bytes anywhere.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' A failed part throws here. A handler assembling a file from parts must notice
                ' this and not skip the gap.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handlers receive the whole file from one GetFileBytesAsync call.
    ''' </summary>
    Public Delegate Sub GetFileBytesCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileBytesCompletedEventArgs)

    Partial Public Class GetFileBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Unconverted Object, like the blocking GetFileBytes.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' This throws for a failed or cancelled call before the content is returned.
                Me.RaiseExceptionIfNecessary()
                ' CType to Object performs no conversion, so the whole file's value is handed over
                ' as it arrived.
                Return CType(Me.results(0), Object)
            End Get
        End Property
    End Class

End Namespace
