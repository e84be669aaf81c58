' Wraps a set of remote SOAP web methods as ordinary Visual Basic calls by inheriting
' SoapHttpClientProtocol. Each operation follows the same pattern: a blocking function packs its
' arguments into an object array, calls Invoke and casts element 0 of the reply to the return
' type. The Async overloads hand the same arguments to InvokeAsync together with a per-operation
' callback delegate, which is stored in a field the first time it is needed and reused after that.
' When the call finishes, the matching On...OperationCompleted handler wraps the results, error,
' cancel flag and user state in a typed event-args object and raises the Completed event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace TorviVioWS_Stage

Partial Public Class EL2
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '''<remarks/>
    Public Overloads Sub PrepareSearchResultAsync(ByVal sKeyword As String, ByVal userState As Object)
        ' The delegate is built only once, on the first async call, and every later call passes
        ' the same instance to InvokeAsync.
        If (Me.PrepareSearchResultOperationCompleted Is Nothing) Then
            Me.PrepareSearchResultOperationCompleted = AddressOf Me.OnPrepareSearchResultOperationCompleted
        End If
        ' InvokeAsync returns at once. The string must match the name of a SOAP-attributed method
        ' on this proxy, because the request metadata is looked up by that name, and the array
        ' order must follow that method's parameter order.
        Me.InvokeAsync("PrepareSearchResult", New Object() {sKeyword}, Me.PrepareSearchResultOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' InvokeAsync invokes this callback through the AsyncOperation it created, so it runs on the
    ''' synchronization context that was current when PrepareSearchResultAsync was called, for
    ''' example the UI thread in a forms application.
    ''' </summary>
    Private Sub OnPrepareSearchResultOperationCompleted(ByVal arg As Object)
        ' PrepareSearchResultCompletedEvent is the hidden backing field of the event, and it is
        ' Nothing when no handler is attached. Checking it first skips the cast and the event-args
        ' allocation when nobody is listening.
        If (Not (Me.PrepareSearchResultCompletedEvent) Is Nothing) Then
            ' The base class always passes an InvokeCompletedEventArgs as the callback state, so
            ' this cast cannot meet any other type here.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' A fault or transport failure does not throw from the Async method. It arrives in
            ' invokeArgs.Error, alongside the Cancelled flag and the caller's userState, and
            ' Results is handed over unchanged.
            RaiseEvent PrepareSearchResultCompleted(Me, New PrepareSearchResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserNumByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetUserNumByID(ByVal sUserName As String) As Integer
        ' Invoke blocks until the response arrives. It throws a SoapException if the server
        ' returns a fault, or a WebException if the transport fails. The returned array puts the
        ' method's return value first.
        Dim results() As Object = Me.Invoke("GetUserNumByID", New Object() {sUserName})
        ' Visual Basic's conversion of a null Object to Integer yields 0, so a reply without a
        ' value comes back as 0 rather than raising an error.
        Return CType(results(0),Integer)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetUserNumByIDAsync(ByVal sUserName As String)
        ' This overload passes Nothing as userState, so a completion handler cannot tell apart
        ' calls made through it.
        Me.GetUserNumByIDAsync(sUserName, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetUserNumByIDAsync(ByVal sUserName As String, ByVal userState As Object)
        ' The same lazy, build-once delegate step used by every async method in this class, here
        ' keyed to the GetUserNumByID operation.
        If (Me.GetUserNumByIDOperationCompleted Is Nothing) Then
            Me.GetUserNumByIDOperationCompleted = AddressOf Me.OnGetUserNumByIDOperationCompleted
        End If
        ' The single string argument travels as the lone element of the parameter array. Any
        ' per-call context the caller needs back must go in userState, because the completion
        ' event returns nothing else from the request.
        Me.InvokeAsync("GetUserNumByID", New Object() {sUserName}, Me.GetUserNumByIDOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Reached only through the callback stored in GetUserNumByIDOperationCompleted, once the
    ''' asynchronous request has succeeded, failed or been cancelled.
    ''' </summary>
    Private Sub OnGetUserNumByIDOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetUserNumByIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The Integer result stays boxed inside Results, and the event-args object is what
            ' exposes it to subscribers.
            RaiseEvent GetUserNumByIDCompleted(Me, New GetUserNumByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HasUserCat", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function HasUserCat(ByVal iUserNum As Integer, ByVal iEbayID As Integer) As Boolean
        ' The two integers go in the order the server's wrapped request element declares them.
        ' Swapping them would still serialize but would send each value under the other's name.
        Dim results() As Object = Me.Invoke("HasUserCat", New Object() {iUserNum, iEbayID})
        ' A null reply converts to False under Visual Basic's conversion rules, so "no answer" and
        ' "false" look the same to callers.
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub HasUserCatAsync(ByVal iUserNum As Integer, ByVal iEbayID As Integer)
        ' Delegates to the three-argument overload with no user state, keeping a single code path
        ' that starts the request.
        Me.HasUserCatAsync(iUserNum, iEbayID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub HasUserCatAsync(ByVal iUserNum As Integer, ByVal iEbayID As Integer, ByVal userState As Object)
        ' The HasUserCat callback field is filled on first use and never cleared.
        If (Me.HasUserCatOperationCompleted Is Nothing) Then
            Me.HasUserCatOperationCompleted = AddressOf Me.OnHasUserCatOperationCompleted
        End If
        ' The argument array order repeats the synchronous HasUserCat call, so both paths put the
        ' same SOAP body on the wire.
        Me.InvokeAsync("HasUserCat", New Object() {iUserNum, iEbayID}, Me.HasUserCatOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion path for HasUserCatAsync. Like the other handlers, it does nothing at all when no
    ''' event handler is attached.
    ''' </summary>
    Private Sub OnHasUserCatOperationCompleted(ByVal arg As Object)
        If (Not (Me.HasUserCatCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Any exception from the request is carried in Error here, and the Boolean result is
            ' passed along inside Results untouched.
            RaiseEvent HasUserCatCompleted(Me, New HasUserCatCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessEbayCats", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ProcessEbayCats(ByVal iUserNum As Integer, ByVal sAllCats() As Integer) As System.Data.DataSet
        ' The Integer array is sent as a sequence of child elements inside its wrapper element.
        ' The reply is deserialized into a DataSet from the schema and data the service returns.
        Dim results() As Object = Me.Invoke("ProcessEbayCats", New Object() {iUserNum, sAllCats})
        ' The cast does not copy or check the tables. Whatever tables and columns the server sent
        ' are what the caller gets.
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ProcessEbayCatsAsync(ByVal iUserNum As Integer, ByVal sAllCats() As Integer)
        ' Forwards with a Nothing user state, so overlapping ProcessEbayCats calls started this
        ' way share one state value.
        Me.ProcessEbayCatsAsync(iUserNum, sAllCats, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ProcessEbayCatsAsync(ByVal iUserNum As Integer, ByVal sAllCats() As Integer, ByVal userState As Object)
        ' The ProcessEbayCats delegate is created here only if this is the first async use of that
        ' operation on this proxy instance.
        If (Me.ProcessEbayCatsOperationCompleted Is Nothing) Then
            Me.ProcessEbayCatsOperationCompleted = AddressOf Me.OnProcessEbayCatsOperationCompleted
        End If
        ' The array argument is placed in the object array as a single element, not spread into
        ' it, which keeps it matched to the second parameter.
        Me.InvokeAsync("ProcessEbayCats", New Object() {iUserNum, sAllCats}, Me.ProcessEbayCatsOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Builds ProcessEbayCatsCompletedEventArgs from the base-class completion data so subscribers
    ''' get a result typed for this operation.
    ''' </summary>
    Private Sub OnProcessEbayCatsOperationCompleted(ByVal arg As Object)
        If (Not (Me.ProcessEbayCatsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raised on the captured synchronization context, so a handler in a forms application
            ' can touch controls directly.
            RaiseEvent ProcessEbayCatsCompleted(Me, New ProcessEbayCatsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserCat", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetUserCat(ByVal iUserNum As Integer, ByVal iEbayID As Integer) As System.Data.DataSet
        ' Same two-integer request shape as HasUserCat, but the reply is a DataSet instead of a
        ' Boolean.
        Dim results() As Object = Me.Invoke("GetUserCat", New Object() {iUserNum, iEbayID})
        ' A missing reply value gives Nothing here, unlike the value-type results elsewhere in
        ' this class, so callers must test for Nothing before reading tables.
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetUserCatAsync(ByVal iUserNum As Integer, ByVal iEbayID As Integer)
        ' Convenience overload that supplies no user state.
        Me.GetUserCatAsync(iUserNum, iEbayID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetUserCatAsync(ByVal iUserNum As Integer, ByVal iEbayID As Integer, ByVal userState As Object)
        ' Lazily binds OnGetUserCatOperationCompleted so repeated calls avoid allocating a new
        ' delegate each time.
        If (Me.GetUserCatOperationCompleted Is Nothing) Then
            Me.GetUserCatOperationCompleted = AddressOf Me.OnGetUserCatOperationCompleted
        End If
        ' Starts the GetUserCat request in the background and returns before any network work is
        ' done.
        Me.InvokeAsync("GetUserCat", New Object() {iUserNum, iEbayID}, Me.GetUserCatOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Invoked once per GetUserCatAsync call when that request settles, whatever the outcome.
    ''' </summary>
    Private Sub OnGetUserCatOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetUserCatCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error, Cancelled and UserState are copied from the base-class arguments so
            ' subscribers can tell success from failure and match the reply to the call that
            ' caused it.
            RaiseEvent GetUserCatCompleted(Me, New GetUserCatCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEbayMap", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetEbayMap(ByVal iCatID As Integer) As System.Data.DataSet
        ' The single integer is the whole request. The DataSet comes back from the server's
        ' response element, and faults surface as exceptions thrown from this call.
        Dim results() As Object = Me.Invoke("GetEbayMap", New Object() {iCatID})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetEbayMapAsync(ByVal iCatID As Integer)
        ' Passes Nothing as userState, so results from separate GetEbayMap calls can only be
        ' matched by order or by their content.
        Me.GetEbayMapAsync(iCatID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetEbayMapAsync(ByVal iCatID As Integer, ByVal userState As Object)
        ' As with the other operations, the callback is created here the first time and stored for
        ' reuse.
        If (Me.GetEbayMapOperationCompleted Is Nothing) Then
            Me.GetEbayMapOperationCompleted = AddressOf Me.OnGetEbayMapOperationCompleted
        End If
        ' The operation name string must stay in step with the GetEbayMap function name, or the
        ' base class will fail to find the method metadata.
        Me.InvokeAsync("GetEbayMap", New Object() {iCatID}, Me.GetEbayMapOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Turns the generic completion data for GetEbayMap into its own typed event arguments.
    ''' </summary>
    Private Sub OnGetEbayMapOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetEbayMapCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raised only after the handler check above succeeds. The event-args object is created
            ' just for this call.
            RaiseEvent GetEbayMapCompleted(Me, New GetEbayMapCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveUserCat", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SaveUserCat(ByVal iUserNum As Integer, ByVal sData As String) As String
        ' sData is sent as a plain string element, and the string reply is returned as-is with no
        ' parsing in this method.
        Dim results() As Object = Me.Invoke("SaveUserCat", New Object() {iUserNum, sData})
        ' A null reply becomes Nothing, since no conversion to a value type takes place here.
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub SaveUserCatAsync(ByVal iUserNum As Integer, ByVal sData As String)
        ' Delegates to the user-state overload with Nothing.
        Me.SaveUserCatAsync(iUserNum, sData, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub SaveUserCatAsync(ByVal iUserNum As Integer, ByVal sData As String, ByVal userState As Object)
        ' First-use creation of the SaveUserCat completion delegate.
        If (Me.SaveUserCatOperationCompleted Is Nothing) Then
            Me.SaveUserCatOperationCompleted = AddressOf Me.OnSaveUserCatOperationCompleted
        End If
        ' Integer first, string second, matching the synchronous SaveUserCat parameter order.
        Me.InvokeAsync("SaveUserCat", New Object() {iUserNum, sData}, Me.SaveUserCatOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Runs when the SaveUserCat request completes, is cancelled or fails.
    ''' </summary>
    Private Sub OnSaveUserCatOperationCompleted(ByVal arg As Object)
        If (Not (Me.SaveUserCatCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' A failed save arrives through Error instead of an exception, so subscribers must
            ' check it themselves.
            RaiseEvent SaveUserCatCompleted(Me, New SaveUserCatCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadSoldItemsPreviewListDownloaded", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadSoldItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' The three arguments are token, name and an integer count of seconds, in that order. The
        ' XmlElementAttribute on the return type makes the serializer decode the base64Binary
        ' reply into a Byte array.
        Dim results() As Object = Me.Invoke("DownloadSoldItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds})
        ' No decompression or parsing happens here. The caller receives exactly the decoded bytes.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadSoldItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Passes no user state to the full overload.
        Me.DownloadSoldItemsPreviewListDownloadedAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadSoldItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' Builds the callback delegate for this download operation on first use.
        If (Me.DownloadSoldItemsPreviewListDownloadedOperationCompleted Is Nothing) Then
            Me.DownloadSoldItemsPreviewListDownloadedOperationCompleted = AddressOf Me.OnDownloadSoldItemsPreviewListDownloadedOperationCompleted
        End If
        ' Each of the three arguments is boxed into the array in declared order. The integer is
        ' boxed as an Integer so it serializes as an integer element.
        Me.InvokeAsync("DownloadSoldItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadSoldItemsPreviewListDownloadedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the sold-items "Downloaded" variant. It is separate from the plain
    ''' variant below, so each has its own event.
    ''' </summary>
    Private Sub OnDownloadSoldItemsPreviewListDownloadedOperationCompleted(ByVal arg As Object)
        If (Not (Me.DownloadSoldItemsPreviewListDownloadedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Wraps the byte result and status fields for subscribers of
            ' DownloadSoldItemsPreviewListDownloadedCompleted.
            RaiseEvent DownloadSoldItemsPreviewListDownloadedCompleted(Me, New DownloadSoldItemsPreviewListDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadSoldItemsPreviewList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadSoldItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Same request shape and base64 byte-array reply as the Downloaded variant above, but it
        ' targets a separate server method with its own action.
        Dim results() As Object = Me.Invoke("DownloadSoldItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds})
        ' Returns the decoded bytes directly to the caller.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadSoldItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Nothing as userState. Overlapping calls through this overload cannot be told apart by
        ' state.
        Me.DownloadSoldItemsPreviewListAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadSoldItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' The DownloadSoldItemsPreviewList callback field is filled only when it is still Nothing.
        If (Me.DownloadSoldItemsPreviewListOperationCompleted Is Nothing) Then
            Me.DownloadSoldItemsPreviewListOperationCompleted = AddressOf Me.OnDownloadSoldItemsPreviewListOperationCompleted
        End If
        ' Sends the token, name and seconds arguments asynchronously under the
        ' DownloadSoldItemsPreviewList method name.
        Me.InvokeAsync("DownloadSoldItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadSoldItemsPreviewListOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Turns the background completion into the DownloadSoldItemsPreviewListCompleted event.
    ''' </summary>
    Private Sub OnDownloadSoldItemsPreviewListOperationCompleted(ByVal arg As Object)
        If (Not (Me.DownloadSoldItemsPreviewListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The byte array, if any, travels inside Results. Errors and cancellation go through
            ' the other constructor arguments.
            RaiseEvent DownloadSoldItemsPreviewListCompleted(Me, New DownloadSoldItemsPreviewListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetValidSingleItemSeller", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetValidSingleItemSeller(ByVal sToken As String, ByVal sGetName As String, ByVal itemArray As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' itemArray is sent as a single string, not as an XML array, so any list inside it must
        ' already be encoded by the caller.
        Dim results() As Object = Me.Invoke("GetValidSingleItemSeller", New Object() {sToken, sGetName, itemArray})
        ' The base64 reply is decoded to bytes by the serializer before this cast.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetValidSingleItemSellerAsync(ByVal sToken As String, ByVal sGetName As String, ByVal itemArray As String)
        ' Forwards to the full overload with no user state.
        Me.GetValidSingleItemSellerAsync(sToken, sGetName, itemArray, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetValidSingleItemSellerAsync(ByVal sToken As String, ByVal sGetName As String, ByVal itemArray As String, ByVal userState As Object)
        ' Same build-once callback step as the other operations, here for
        ' GetValidSingleItemSeller.
        If (Me.GetValidSingleItemSellerOperationCompleted Is Nothing) Then
            Me.GetValidSingleItemSellerOperationCompleted = AddressOf Me.OnGetValidSingleItemSellerOperationCompleted
        End If
        ' Argument order here must equal the synchronous GetValidSingleItemSeller call so both
        ' produce the same request body.
        Me.InvokeAsync("GetValidSingleItemSeller", New Object() {sToken, sGetName, itemArray}, Me.GetValidSingleItemSellerOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion path for GetValidSingleItemSellerAsync.
    ''' </summary>
    Private Sub OnGetValidSingleItemSellerOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetValidSingleItemSellerCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Subscribers receive the byte result only through the typed event arguments created
            ' here.
            RaiseEvent GetValidSingleItemSellerCompleted(Me, New GetValidSingleItemSellerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadSellingItemsPreviewListDownloaded", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadSellingItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Selling-items counterpart of the sold-items Downloaded call, with the same token, name
        ' and seconds arguments and a byte-array reply.
        Dim results() As Object = Me.Invoke("DownloadSellingItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds})
        ' The cast passes the decoded byte array through unchanged.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadSellingItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Short overload, no user state.
        Me.DownloadSellingItemsPreviewListDownloadedAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadSellingItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' Creates the completion delegate for this operation the first time an async call is made.
        If (Me.DownloadSellingItemsPreviewListDownloadedOperationCompleted Is Nothing) Then
            Me.DownloadSellingItemsPreviewListDownloadedOperationCompleted = AddressOf Me.OnDownloadSellingItemsPreviewListDownloadedOperationCompleted
        End If
        ' The request runs in the background. The result and any error reach the caller only
        ' through the Completed event.
        Me.InvokeAsync("DownloadSellingItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadSellingItemsPreviewListDownloadedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Runs after DownloadSellingItemsPreviewListDownloadedAsync finishes.
    ''' </summary>
    Private Sub OnDownloadSellingItemsPreviewListDownloadedOperationCompleted(ByVal arg As Object)
        If (Not (Me.DownloadSellingItemsPreviewListDownloadedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Packs Results, Error, Cancelled and UserState into the operation's own event-args
            ' type.
            RaiseEvent DownloadSellingItemsPreviewListDownloadedCompleted(Me, New DownloadSellingItemsPreviewListDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadSellingItemsPreviewList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadSellingItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Selling-items list download without the Downloaded suffix, calling its own server
        ' method.
        Dim results() As Object = Me.Invoke("DownloadSellingItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds})
        ' Returns the bytes exactly as decoded from the base64 reply.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadSellingItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Calls the full overload with Nothing for userState.
        Me.DownloadSellingItemsPreviewListAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadSellingItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' Stores the completion delegate on first use so later calls reuse it.
        If (Me.DownloadSellingItemsPreviewListOperationCompleted Is Nothing) Then
            Me.DownloadSellingItemsPreviewListOperationCompleted = AddressOf Me.OnDownloadSellingItemsPreviewListOperationCompleted
        End If
        ' Starts the selling-items request with arguments in the same order as the synchronous
        ' method.
        Me.InvokeAsync("DownloadSellingItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadSellingItemsPreviewListOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for DownloadSellingItemsPreviewListAsync.
    ''' </summary>
    Private Sub OnDownloadSellingItemsPreviewListOperationCompleted(ByVal arg As Object)
        If (Not (Me.DownloadSellingItemsPreviewListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' A failed download reaches subscribers through Error. The Async call itself never
            ' throws for it.
            RaiseEvent DownloadSellingItemsPreviewListCompleted(Me, New DownloadSellingItemsPreviewListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadUnsoldItemsPreviewListDownloaded", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadUnsoldItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Unsold-items variant with the Downloaded suffix. It has the same three arguments and
        ' byte-array reply as the sold and selling variants.
        Dim results() As Object = Me.Invoke("DownloadUnsoldItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds})
        ' Passes the decoded byte array straight to the caller.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadUnsoldItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Supplies Nothing as userState.
        Me.DownloadUnsoldItemsPreviewListDownloadedAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadUnsoldItemsPreviewListDownloadedAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' Build-once delegate step for the unsold-items Downloaded operation.
        If (Me.DownloadUnsoldItemsPreviewListDownloadedOperationCompleted Is Nothing) Then
            Me.DownloadUnsoldItemsPreviewListDownloadedOperationCompleted = AddressOf Me.OnDownloadUnsoldItemsPreviewListDownloadedOperationCompleted
        End If
        ' Returns immediately. The outcome is delivered later through
        ' DownloadUnsoldItemsPreviewListDownloadedCompleted.
        Me.InvokeAsync("DownloadUnsoldItemsPreviewListDownloaded", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadUnsoldItemsPreviewListDownloadedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handles completion of the unsold-items Downloaded request.
    ''' </summary>
    Private Sub OnDownloadUnsoldItemsPreviewListDownloadedOperationCompleted(ByVal arg As Object)
        If (Not (Me.DownloadUnsoldItemsPreviewListDownloadedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Wraps the base-class completion data in the typed event arguments for this
            ' operation.
            RaiseEvent DownloadUnsoldItemsPreviewListDownloadedCompleted(Me, New DownloadUnsoldItemsPreviewListDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadUnsoldItemsPreviewList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DownloadUnsoldItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Plain unsold-items list download. It sends token, name and seconds and gets back
        ' base64-decoded bytes.
        Dim results() As Object = Me.Invoke("DownloadUnsoldItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds})
        ' The cast leaves the byte array untouched.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub DownloadUnsoldItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer)
        ' Forwards with no user state.
        Me.DownloadUnsoldItemsPreviewListAsync(sToken, sGetName, iGetSeconds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DownloadUnsoldItemsPreviewListAsync(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer, ByVal userState As Object)
        ' The unsold-items callback field is assigned from
        ' OnDownloadUnsoldItemsPreviewListOperationCompleted only when it is still Nothing.
        If (Me.DownloadUnsoldItemsPreviewListOperationCompleted Is Nothing) Then
            Me.DownloadUnsoldItemsPreviewListOperationCompleted = AddressOf Me.OnDownloadUnsoldItemsPreviewListOperationCompleted
        End If
        ' The last async starter in the class. It uses the same argument order as its synchronous
        ' twin and hands completion to the stored callback.
        Me.InvokeAsync("DownloadUnsoldItemsPreviewList", New Object() {sToken, sGetName, iGetSeconds}, Me.DownloadUnsoldItemsPreviewListOperationCompleted, userState)
    End Sub
    
End Class

End Namespace
