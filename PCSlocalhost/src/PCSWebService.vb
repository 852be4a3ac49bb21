''' <summary>
''' The web service's client. Url comes from the program's config (appSettings key
''' PCSWebServiceUrl); without it, the stand-in server on localhost port 8731.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Web.Services.WebServiceBindingAttribute(Name:="PCSWebServiceSoap", [Namespace]:="http://tempuri.org/")> _
Partial Public Class PCSWebService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    ''' <summary>
    ''' The endpoint is read once, at construction, so editing the config afterwards does not affect
    ''' an instance that already exists. Callers can still assign Url directly before a call to
    ''' point one instance elsewhere. The value is taken exactly as configured, with no trimming or
    ''' validation; a malformed address only fails when the first request is sent.
    ''' </summary>
    Public Sub New()
        ' AppSettings returns Nothing when the key is absent, so both a missing key and a key
        ' whose value is blank reach the check below as an unusable address.
        Dim lUrl As String = System.Configuration.ConfigurationManager.AppSettings("PCSWebServiceUrl")
        ' IsNullOrEmpty covers both Nothing and "". A value of only spaces is neither, so it would
        ' be kept and fail later when a request is sent. For example, value="" uses the fallback,
        ' while value=" " is assigned as the Url.
        If String.IsNullOrEmpty(lUrl) Then lUrl = "http://localhost:8731/PCSService.asmx"
        ' Every Invoke and InvokeAsync call in this class posts its SOAP envelope to this Url.
        ' Nothing else here changes it, so it must be set before the first call.
        Me.Url = lUrl
    End Sub

    ''' <summary>
    ''' Ends the pending call started with this userState; its Completed event then reports a cancel.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' The base method is not public. Shadows re-declares it as Public so that code outside the
        ' class can cancel a pending call, and the body simply forwards to the base.
        MyBase.CancelAsync(userState)
    End Sub

    ''' <summary>
    ''' This callback is created lazily by the first ProcessFileRequestAsync call and reused by
    ''' later ones. It stays Nothing until then, which is why the Async overload checks it before
    ''' every use.
    ''' </summary>
    Private ProcessFileRequestOperationCompleted As System.Threading.SendOrPostCallback
    ''' <summary>
    ''' Raised from OnProcessFileRequestOperationCompleted when an asynchronous call finishes.
    ''' InvokeAsync routes the completion through the synchronization context captured at call
    ''' start, so in a UI program handlers run on the thread that started the call.
    ''' </summary>
    Public Event ProcessFileRequestCompleted As ProcessFileRequestCompletedEventHandler
    ''' <summary>
    ''' Document/literal with the Wrapped style means the request element carries the operation name
    ''' and holds one child per parameter, named after the VB parameter. Renaming fileName therefore
    ''' changes what goes over the wire, and the server would no longer find the value.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessFileRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessFileRequest(ByVal fileName As String) As String
        ' Invoke blocks until the reply arrives. It looks up this method by the name string to
        ' read its SOAP attributes, so the string must match the method name exactly. The argument
        ' array is matched to the parameters by position, and element 0 of the returned array is
        ' the return value. A server fault surfaces as a SoapException instead of a string.
        Return CType(Me.Invoke("ProcessFileRequest", New Object() {fileName})(0), String)
    End Function
    ''' <summary>
    ''' This is the short form; it passes Nothing as userState, so the call cannot be told apart
    ''' from other calls that also pass no state.
    ''' </summary>
    Public Overloads Sub ProcessFileRequestAsync(ByVal fileName As String)
        Me.ProcessFileRequestAsync(fileName, Nothing)
    End Sub
    Public Overloads Sub ProcessFileRequestAsync(ByVal fileName As String, ByVal userState As Object)
        ' This line creates the delegate on the first asynchronous call and reuses it afterwards,
        ' so repeated calls do not allocate a new callback each time.
        If Me.ProcessFileRequestOperationCompleted Is Nothing Then Me.ProcessFileRequestOperationCompleted = AddressOf Me.OnProcessFileRequestOperationCompleted
        ' This returns at once; the reply is delivered later through the callback. The object
        ' array must list the arguments in the same order as ProcessFileRequest's parameters.
        Me.InvokeAsync("ProcessFileRequest", New Object() {fileName}, Me.ProcessFileRequestOperationCompleted, userState)
    End Sub
    Private Sub OnProcessFileRequestOperationCompleted(ByVal arg As Object)
        ' The base class always hands the callback an InvokeCompletedEventArgs, so this cast holds
        ' for every completion it delivers, including failed and cancelled calls.
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        ' The raw Results array, Error, Cancelled flag and the caller's userState are passed on
        ' unchanged. Checking for failure or cancellation is left to the event args class and its
        ' handlers.
        RaiseEvent ProcessFileRequestCompleted(Me, New ProcessFileRequestCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    ''' <summary>
    ''' Like the other OperationCompleted fields, this callback is created on the first GetFileAsync
    ''' call and kept for the life of the instance.
    ''' </summary>
    Private GetFileOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetFileCompleted As GetFileCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetFile(ByVal fileName As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' The whole file is decoded into one array in memory before this returns. The CType fails
        ' if element 0 is not a Byte array.
        Return CType(Me.Invoke("GetFile", New Object() {fileName})(0), Byte())
    End Function
    Public Overloads Sub GetFileAsync(ByVal fileName As String)
        Me.GetFileAsync(fileName, Nothing)
    End Sub
    ''' <summary>
    ''' This overload has the same shape as the other Async overloads: it prepares the callback
    ''' once, then queues the request together with the caller's userState.
    ''' </summary>
    Public Overloads Sub GetFileAsync(ByVal fileName As String, ByVal userState As Object)
        If Me.GetFileOperationCompleted Is Nothing Then Me.GetFileOperationCompleted = AddressOf Me.OnGetFileOperationCompleted
        ' fileName is the only element of the array. Its position must match the single parameter
        ' of GetFile.
        Me.InvokeAsync("GetFile", New Object() {fileName}, Me.GetFileOperationCompleted, userState)
    End Sub
    Private Sub OnGetFileOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        ' GetFileCompletedEventArgs receives the raw Results array; unpacking the bytes from it is
        ' left to that class.
        RaiseEvent GetFileCompleted(Me, New GetFileCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    ''' <summary>
    ''' The callback for VerifyUserAsync is created lazily, in the same way as the fields above.
    ''' </summary>
    Private VerifyUserOperationCompleted As System.Threading.SendOrPostCallback
    Public Event VerifyUserCompleted As VerifyUserCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function VerifyUser(ByVal userName As String, ByVal password As String) As String
        ' The two strings become child elements of the request in the order userName, then
        ' password. Swapping them in the array would send each value under the other's element
        ' name. This class does not alter either value before sending.
        Return CType(Me.Invoke("VerifyUser", New Object() {userName, password})(0), String)
    End Function
    Public Overloads Sub VerifyUserAsync(ByVal userName As String, ByVal password As String)
        Me.VerifyUserAsync(userName, password, Nothing)
    End Sub
    ''' <summary>
    ''' userState is the caller's key for this call; it comes back in the completed event's args and
    ''' identifies the call to CancelAsync.
    ''' </summary>
    Public Overloads Sub VerifyUserAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
        If Me.VerifyUserOperationCompleted Is Nothing Then Me.VerifyUserOperationCompleted = AddressOf Me.OnVerifyUserOperationCompleted
        ' The argument order here must stay the same as in the synchronous VerifyUser; both feed
        ' the same wire format.
        Me.InvokeAsync("VerifyUser", New Object() {userName, password}, Me.VerifyUserOperationCompleted, userState)
    End Sub
    Private Sub OnVerifyUserOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent VerifyUserCompleted(Me, New VerifyUserCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private PostUserOperationCompleted As System.Threading.SendOrPostCallback
    Public Event PostUserCompleted As PostUserCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function PostUser(ByVal userName As String, ByVal password As String) As String
        ' This call has the same parameter shape as VerifyUser. Only the SOAP action and operation
        ' name differ, so the server tells the two apart by the operation, not by the payload.
        Return CType(Me.Invoke("PostUser", New Object() {userName, password})(0), String)
    End Function
    Public Overloads Sub PostUserAsync(ByVal userName As String, ByVal password As String)
        Me.PostUserAsync(userName, password, Nothing)
    End Sub
    Public Overloads Sub PostUserAsync(ByVal userName As String, ByVal password As String, ByVal userState As Object)
        ' This check keeps a single callback instance for every PostUserAsync call on this object.
        If Me.PostUserOperationCompleted Is Nothing Then Me.PostUserOperationCompleted = AddressOf Me.OnPostUserOperationCompleted
        Me.InvokeAsync("PostUser", New Object() {userName, password}, Me.PostUserOperationCompleted, userState)
    End Sub
    Private Sub OnPostUserOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent PostUserCompleted(Me, New PostUserCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    ''' <summary>
    ''' The callback for the parameterless list call is created lazily and shared by all
    ''' GetPatternListAsync calls.
    ''' </summary>
    Private GetPatternListOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetPatternListCompleted As GetPatternListCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPatternList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPatternList() As String
        ' Invoke still requires an argument array even with no parameters. The empty array matches
        ' the zero parameters of GetPatternList, and any extra element would not match the
        ' method's signature.
        Return CType(Me.Invoke("GetPatternList", New Object() {})(0), String)
    End Function
    Public Overloads Sub GetPatternListAsync()
        Me.GetPatternListAsync(Nothing)
    End Sub
    ''' <summary>
    ''' Only userState is taken here, since the operation itself has no inputs.
    ''' </summary>
    Public Overloads Sub GetPatternListAsync(ByVal userState As Object)
        If Me.GetPatternListOperationCompleted Is Nothing Then Me.GetPatternListOperationCompleted = AddressOf Me.OnGetPatternListOperationCompleted
        ' The empty array must stay empty to match GetPatternList's zero parameters.
        Me.InvokeAsync("GetPatternList", New Object() {}, Me.GetPatternListOperationCompleted, userState)
    End Sub
    Private Sub OnGetPatternListOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetPatternListCompleted(Me, New GetPatternListCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetMyPatternsOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetMyPatternsCompleted As GetMyPatternsCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMyPatterns", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetMyPatterns(ByVal userID As Integer) As String
        ' userID is boxed into the array and sent as an integer element. Any value, including zero
        ' or a negative number, is sent as is, because this class does not check it.
        Return CType(Me.Invoke("GetMyPatterns", New Object() {userID})(0), String)
    End Function
    Public Overloads Sub GetMyPatternsAsync(ByVal userID As Integer)
        Me.GetMyPatternsAsync(userID, Nothing)
    End Sub
    ''' <summary>
    ''' This overload passes userID through unchanged to the queued request; the reply comes back
    ''' through GetMyPatternsCompleted.
    ''' </summary>
    Public Overloads Sub GetMyPatternsAsync(ByVal userID As Integer, ByVal userState As Object)
        If Me.GetMyPatternsOperationCompleted Is Nothing Then Me.GetMyPatternsOperationCompleted = AddressOf Me.OnGetMyPatternsOperationCompleted
        Me.InvokeAsync("GetMyPatterns", New Object() {userID}, Me.GetMyPatternsOperationCompleted, userState)
    End Sub
    Private Sub OnGetMyPatternsOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetMyPatternsCompleted(Me, New GetMyPatternsCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
    Public Event UploadFileCompleted As UploadFileCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UploadFile(ByVal userID As Integer, ByVal fileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal data As Byte()) As String
        ' The array order userID, fileName, data must follow the parameter order. The whole data
        ' array is serialized into the request at once.
        Return CType(Me.Invoke("UploadFile", New Object() {userID, fileName, data})(0), String)
    End Function
    Public Overloads Sub UploadFileAsync(ByVal userID As Integer, ByVal fileName As String, ByVal data As Byte())
        Me.UploadFileAsync(userID, fileName, data, Nothing)
    End Sub
    ''' <summary>
    ''' This overload accepts the same three inputs as UploadFile plus userState, which lets several
    ''' uploads be told apart when their completed events arrive.
    ''' </summary>
    Public Overloads Sub UploadFileAsync(ByVal userID As Integer, ByVal fileName As String, ByVal data As Byte(), ByVal userState As Object)
        If Me.UploadFileOperationCompleted Is Nothing Then Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
        ' The array passed here is built in the same order as in the synchronous UploadFile; both
        ' must change together if a parameter is added.
        Me.InvokeAsync("UploadFile", New Object() {userID, fileName, data}, Me.UploadFileOperationCompleted, userState)
    End Sub
    Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        ' The upload's reply string is not read here; it stays inside the Results array that is
        ' passed to the event args.
        RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetShoppingCartOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetShoppingCartCompleted As GetShoppingCartCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetShoppingCart", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetShoppingCart(ByVal userID As Integer) As String
        ' The reply is a single string. Any structure inside it is up to the server and the
        ' caller, because nothing here parses it.
        Return CType(Me.Invoke("GetShoppingCart", New Object() {userID})(0), String)
    End Function
    Public Overloads Sub GetShoppingCartAsync(ByVal userID As Integer)
        Me.GetShoppingCartAsync(userID, Nothing)
    End Sub
    ''' <summary>
    ''' This works like the other per-user Async overloads: one integer input plus the caller's
    ''' state object.
    ''' </summary>
    Public Overloads Sub GetShoppingCartAsync(ByVal userID As Integer, ByVal userState As Object)
        If Me.GetShoppingCartOperationCompleted Is Nothing Then Me.GetShoppingCartOperationCompleted = AddressOf Me.OnGetShoppingCartOperationCompleted
        Me.InvokeAsync("GetShoppingCart", New Object() {userID}, Me.GetShoppingCartOperationCompleted, userState)
    End Sub
    Private Sub OnGetShoppingCartOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetShoppingCartCompleted(Me, New GetShoppingCartCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetCartTaxOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetCartTaxCompleted As GetCartTaxCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCartTax", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCartTax(ByVal userID As Integer) As String
        ' This call takes the same single userID argument as GetShoppingCart but names a different
        ' operation, so the server returns a separate string for it.
        Return CType(Me.Invoke("GetCartTax", New Object() {userID})(0), String)
    End Function
    Public Overloads Sub GetCartTaxAsync(ByVal userID As Integer)
        Me.GetCartTaxAsync(userID, Nothing)
    End Sub
    Public Overloads Sub GetCartTaxAsync(ByVal userID As Integer, ByVal userState As Object)
        If Me.GetCartTaxOperationCompleted Is Nothing Then Me.GetCartTaxOperationCompleted = AddressOf Me.OnGetCartTaxOperationCompleted
        ' The request is queued, and its result arrives later through GetCartTaxCompleted with the
        ' same userState.
        Me.InvokeAsync("GetCartTax", New Object() {userID}, Me.GetCartTaxOperationCompleted, userState)
    End Sub
    Private Sub OnGetCartTaxOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetCartTaxCompleted(Me, New GetCartTaxCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetFieldListOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetFieldListCompleted As GetFieldListCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetFieldList() As String
        ' This is a parameterless call; the empty array satisfies Invoke, and element 0 of the
        ' reply is the returned string.
        Return CType(Me.Invoke("GetFieldList", New Object() {})(0), String)
    End Function
    Public Overloads Sub GetFieldListAsync()
        Me.GetFieldListAsync(Nothing)
    End Sub
    ''' <summary>
    ''' No operation inputs are needed, so userState is the only argument.
    ''' </summary>
    Public Overloads Sub GetFieldListAsync(ByVal userState As Object)
        If Me.GetFieldListOperationCompleted Is Nothing Then Me.GetFieldListOperationCompleted = AddressOf Me.OnGetFieldListOperationCompleted
        Me.InvokeAsync("GetFieldList", New Object() {}, Me.GetFieldListOperationCompleted, userState)
    End Sub
    Private Sub OnGetFieldListOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetFieldListCompleted(Me, New GetFieldListCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetDesignerListOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetDesignerListCompleted As GetDesignerListCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDesignerList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetDesignerList() As String
        ' This works like GetFieldList: there are no inputs, and one string comes back in element
        ' 0 of the results.
        Return CType(Me.Invoke("GetDesignerList", New Object() {})(0), String)
    End Function
    Public Overloads Sub GetDesignerListAsync()
        Me.GetDesignerListAsync(Nothing)
    End Sub
    ''' <summary>
    ''' This overload follows the same lazy-callback pattern, keyed to
    ''' GetDesignerListOperationCompleted.
    ''' </summary>
    Public Overloads Sub GetDesignerListAsync(ByVal userState As Object)
        If Me.GetDesignerListOperationCompleted Is Nothing Then Me.GetDesignerListOperationCompleted = AddressOf Me.OnGetDesignerListOperationCompleted
        Me.InvokeAsync("GetDesignerList", New Object() {}, Me.GetDesignerListOperationCompleted, userState)
    End Sub
    Private Sub OnGetDesignerListOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetDesignerListCompleted(Me, New GetDesignerListCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetCategoryListOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetCategoryListCompleted As GetCategoryListCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCategoryList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCategoryList() As String
        ' This call also takes no inputs; an exception from Invoke is the only failure signal,
        ' since the string is returned without checks.
        Return CType(Me.Invoke("GetCategoryList", New Object() {})(0), String)
    End Function
    Public Overloads Sub GetCategoryListAsync()
        Me.GetCategoryListAsync(Nothing)
    End Sub
    ''' <summary>
    ''' The completion for this call arrives through GetCategoryListCompleted.
    ''' </summary>
    Public Overloads Sub GetCategoryListAsync(ByVal userState As Object)
        If Me.GetCategoryListOperationCompleted Is Nothing Then Me.GetCategoryListOperationCompleted = AddressOf Me.OnGetCategoryListOperationCompleted
        Me.InvokeAsync("GetCategoryList", New Object() {}, Me.GetCategoryListOperationCompleted, userState)
    End Sub
    Private Sub OnGetCategoryListOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetCategoryListCompleted(Me, New GetCategoryListCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private GetPatternDetailsOperationCompleted As System.Threading.SendOrPostCallback
    Public Event GetPatternDetailsCompleted As GetPatternDetailsCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPatternDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPatternDetails(ByVal fileName As String) As String
        ' The file name is sent as text. Whether it must match a name from one of the list calls
        ' is decided by the server, not here.
        Return CType(Me.Invoke("GetPatternDetails", New Object() {fileName})(0), String)
    End Function
    Public Overloads Sub GetPatternDetailsAsync(ByVal fileName As String)
        Me.GetPatternDetailsAsync(fileName, Nothing)
    End Sub
    ''' <summary>
    ''' fileName and userState are forwarded to the queued GetPatternDetails request.
    ''' </summary>
    Public Overloads Sub GetPatternDetailsAsync(ByVal fileName As String, ByVal userState As Object)
        If Me.GetPatternDetailsOperationCompleted Is Nothing Then Me.GetPatternDetailsOperationCompleted = AddressOf Me.OnGetPatternDetailsOperationCompleted
        Me.InvokeAsync("GetPatternDetails", New Object() {fileName}, Me.GetPatternDetailsOperationCompleted, userState)
    End Sub
    Private Sub OnGetPatternDetailsOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent GetPatternDetailsCompleted(Me, New GetPatternDetailsCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private PCSPatternShareOperationCompleted As System.Threading.SendOrPostCallback
    Public Event PCSPatternShareCompleted As PCSPatternShareCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PCSPatternShare", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function PCSPatternShare(ByVal userID As Integer, ByVal fileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal data As Byte()) As String
        ' The array order must stay userID, fileName, data, matching the declared parameters.
        Return CType(Me.Invoke("PCSPatternShare", New Object() {userID, fileName, data})(0), String)
    End Function
    Public Overloads Sub PCSPatternShareAsync(ByVal userID As Integer, ByVal fileName As String, ByVal data As Byte())
        Me.PCSPatternShareAsync(userID, fileName, data, Nothing)
    End Sub
    ''' <summary>
    ''' This overload queues the share request; the reply arrives through PCSPatternShareCompleted.
    ''' </summary>
    Public Overloads Sub PCSPatternShareAsync(ByVal userID As Integer, ByVal fileName As String, ByVal data As Byte(), ByVal userState As Object)
        If Me.PCSPatternShareOperationCompleted Is Nothing Then Me.PCSPatternShareOperationCompleted = AddressOf Me.OnPCSPatternShareOperationCompleted
        Me.InvokeAsync("PCSPatternShare", New Object() {userID, fileName, data}, Me.PCSPatternShareOperationCompleted, userState)
    End Sub
    Private Sub OnPCSPatternShareOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent PCSPatternShareCompleted(Me, New PCSPatternShareCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private PCSRemoveShareOperationCompleted As System.Threading.SendOrPostCallback
    Public Event PCSRemoveShareCompleted As PCSRemoveShareCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PCSRemoveShare", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function PCSRemoveShare(ByVal userID As Integer, ByVal fileName As String) As String
        ' This takes the same userID and fileName pair as the share call but sends no file data.
        Return CType(Me.Invoke("PCSRemoveShare", New Object() {userID, fileName})(0), String)
    End Function
    Public Overloads Sub PCSRemoveShareAsync(ByVal userID As Integer, ByVal fileName As String)
        Me.PCSRemoveShareAsync(userID, fileName, Nothing)
    End Sub
    ''' <summary>
    ''' The removal is queued and does not block; the caller learns the outcome only from the
    ''' completed event.
    ''' </summary>
    Public Overloads Sub PCSRemoveShareAsync(ByVal userID As Integer, ByVal fileName As String, ByVal userState As Object)
        If Me.PCSRemoveShareOperationCompleted Is Nothing Then Me.PCSRemoveShareOperationCompleted = AddressOf Me.OnPCSRemoveShareOperationCompleted
        Me.InvokeAsync("PCSRemoveShare", New Object() {userID, fileName}, Me.PCSRemoveShareOperationCompleted, userState)
    End Sub
    Private Sub OnPCSRemoveShareOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent PCSRemoveShareCompleted(Me, New PCSRemoveShareCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private SoftwareUnlockOperationCompleted As System.Threading.SendOrPostCallback
    Public Event SoftwareUnlockCompleted As SoftwareUnlockCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftwareUnlock", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SoftwareUnlock(ByVal unlockCode As String) As String
        ' The unlock code is sent as a single string element. Its format is not checked here.
        Return CType(Me.Invoke("SoftwareUnlock", New Object() {unlockCode})(0), String)
    End Function
    Public Overloads Sub SoftwareUnlockAsync(ByVal unlockCode As String)
        Me.SoftwareUnlockAsync(unlockCode, Nothing)
    End Sub
    ''' <summary>
    ''' This overload follows the same pattern: it creates the callback once and queues the request
    ''' with the caller's state.
    ''' </summary>
    Public Overloads Sub SoftwareUnlockAsync(ByVal unlockCode As String, ByVal userState As Object)
        If Me.SoftwareUnlockOperationCompleted Is Nothing Then Me.SoftwareUnlockOperationCompleted = AddressOf Me.OnSoftwareUnlockOperationCompleted
        Me.InvokeAsync("SoftwareUnlock", New Object() {unlockCode}, Me.SoftwareUnlockOperationCompleted, userState)
    End Sub
    Private Sub OnSoftwareUnlockOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent SoftwareUnlockCompleted(Me, New SoftwareUnlockCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private SoftwareRegisterOperationCompleted As System.Threading.SendOrPostCallback
    Public Event SoftwareRegisterCompleted As SoftwareRegisterCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftwareRegister", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SoftwareRegister(ByVal userName As String, ByVal serialNumber As String) As String
        ' userName and serialNumber are sent as two child elements in this order; reordering the
        ' array would send each value under the other's name.
        Return CType(Me.Invoke("SoftwareRegister", New Object() {userName, serialNumber})(0), String)
    End Function
    Public Overloads Sub SoftwareRegisterAsync(ByVal userName As String, ByVal serialNumber As String)
        Me.SoftwareRegisterAsync(userName, serialNumber, Nothing)
    End Sub
    ''' <summary>
    ''' This overload forwards both registration strings and userState to the queued request.
    ''' </summary>
    Public Overloads Sub SoftwareRegisterAsync(ByVal userName As String, ByVal serialNumber As String, ByVal userState As Object)
        If Me.SoftwareRegisterOperationCompleted Is Nothing Then Me.SoftwareRegisterOperationCompleted = AddressOf Me.OnSoftwareRegisterOperationCompleted
        Me.InvokeAsync("SoftwareRegister", New Object() {userName, serialNumber}, Me.SoftwareRegisterOperationCompleted, userState)
    End Sub
    Private Sub OnSoftwareRegisterOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent SoftwareRegisterCompleted(Me, New SoftwareRegisterCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private SoftwareUpdateOperationCompleted As System.Threading.SendOrPostCallback
    Public Event SoftwareUpdateCompleted As SoftwareUpdateCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftwareUpdate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SoftwareUpdate(ByVal version As String) As String
        ' version is sent as text without being parsed. Any comparison of versions happens on the
        ' server, and the reply string is passed back as is.
        Return CType(Me.Invoke("SoftwareUpdate", New Object() {version})(0), String)
    End Function
    Public Overloads Sub SoftwareUpdateAsync(ByVal version As String)
        Me.SoftwareUpdateAsync(version, Nothing)
    End Sub
    ''' <summary>
    ''' The update check runs without blocking when called through this overload; its result arrives
    ''' through SoftwareUpdateCompleted.
    ''' </summary>
    Public Overloads Sub SoftwareUpdateAsync(ByVal version As String, ByVal userState As Object)
        If Me.SoftwareUpdateOperationCompleted Is Nothing Then Me.SoftwareUpdateOperationCompleted = AddressOf Me.OnSoftwareUpdateOperationCompleted
        Me.InvokeAsync("SoftwareUpdate", New Object() {version}, Me.SoftwareUpdateOperationCompleted, userState)
    End Sub
    Private Sub OnSoftwareUpdateOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        RaiseEvent SoftwareUpdateCompleted(Me, New SoftwareUpdateCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub

    Private MessageSendOperationCompleted As System.Threading.SendOrPostCallback
    Public Event MessageSendCompleted As MessageSendCompletedEventHandler
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MessageSend", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function MessageSend(ByVal userID As Integer, ByVal message As String) As String
        ' The message is sent as text alongside userID. This class sets no length limit; the
        ' server and transport decide what is accepted.
        Return CType(Me.Invoke("MessageSend", New Object() {userID, message})(0), String)
    End Function
    Public Overloads Sub MessageSendAsync(ByVal userID As Integer, ByVal message As String)
        Me.MessageSendAsync(userID, message, Nothing)
    End Sub
    ''' <summary>
    ''' This is the last of the Async overloads and works like the others: it prepares the callback
    ''' once, then queues the request with userState.
    ''' </summary>
    Public Overloads Sub MessageSendAsync(ByVal userID As Integer, ByVal message As String, ByVal userState As Object)
        If Me.MessageSendOperationCompleted Is Nothing Then Me.MessageSendOperationCompleted = AddressOf Me.OnMessageSendOperationCompleted
        Me.InvokeAsync("MessageSend", New Object() {userID, message}, Me.MessageSendOperationCompleted, userState)
    End Sub
    Private Sub OnMessageSendOperationCompleted(ByVal arg As Object)
        Dim lArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
        ' Completed results are passed on unchanged, like every other completion handler in the
        ' class.
        RaiseEvent MessageSendCompleted(Me, New MessageSendCompletedEventArgs(lArgs.Results, lArgs.Error, lArgs.Cancelled, lArgs.UserState))
    End Sub
End Class

''' <summary>
''' Each delegate below fixes the handler signature for one Completed event: sender is the
''' PCSWebService instance that raised it, and e carries the Results, Error, Cancelled flag and
''' userState of that call.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub ProcessFileRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ProcessFileRequestCompletedEventArgs)
''' <summary>
''' Handlers for GetFileCompleted must match this signature to be attached with AddHandler.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub VerifyUserCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyUserCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub PostUserCompletedEventHandler(ByVal sender As Object, ByVal e As PostUserCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetPatternListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatternListCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetMyPatternsCompletedEventHandler(ByVal sender As Object, ByVal e As GetMyPatternsCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetShoppingCartCompletedEventHandler(ByVal sender As Object, ByVal e As GetShoppingCartCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetCartTaxCompletedEventHandler(ByVal sender As Object, ByVal e As GetCartTaxCompletedEventArgs)
''' <summary>
''' The list operations each have their own delegate and args type, even though they share one
''' shape, so a handler is written for one specific event.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetFieldListCompletedEventHandler(ByVal sender As Object, ByVal e As GetFieldListCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetDesignerListCompletedEventHandler(ByVal sender As Object, ByVal e As GetDesignerListCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetCategoryListCompletedEventHandler(ByVal sender As Object, ByVal e As GetCategoryListCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub GetPatternDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatternDetailsCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub PCSPatternShareCompletedEventHandler(ByVal sender As Object, ByVal e As PCSPatternShareCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub PCSRemoveShareCompletedEventHandler(ByVal sender As Object, ByVal e As PCSRemoveShareCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub SoftwareUnlockCompletedEventHandler(ByVal sender As Object, ByVal e As SoftwareUnlockCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub SoftwareRegisterCompletedEventHandler(ByVal sender As Object, ByVal e As SoftwareRegisterCompletedEventArgs)
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub SoftwareUpdateCompletedEventHandler(ByVal sender As Object, ByVal e As SoftwareUpdateCompletedEventArgs)
''' <summary>
''' MessageSendCompleted handlers receive the reply for one message call, identified by the
''' userState passed to MessageSendAsync.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")> _
Public Delegate Sub MessageSendCompletedEventHandler(ByVal sender As Object, ByVal e As MessageSendCompletedEventArgs)
