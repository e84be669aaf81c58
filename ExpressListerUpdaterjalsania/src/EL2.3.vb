Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorviVioWS_Stage

    '''<remarks>The binding, the address from My.Settings, the web methods the program calls, and what the asynchronous calls need.</remarks>
    <System.Web.Services.WebServiceBindingAttribute(Name:="EL2Soap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EL2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Calls a SOAP web service over HTTP. The constructor points the inherited
        ''' SoapHttpClientProtocol at an address taken from the application settings. Each
        ''' web-method wrapper puts its arguments into an object array in declaration order, passes
        ''' that array and the operation name to the inherited Invoke, and casts the first element
        ''' of the reply to its own return type. The calls block the calling thread until the reply
        ''' arrives, and a SOAP fault or network failure comes out of Invoke as an exception. The
        ''' events, the SendOrPostCallback fields and the completion handler belong to the
        ''' asynchronous path, where a finished call's InvokeCompletedEventArgs is wrapped in a
        ''' typed argument and raised to subscribers, whose signatures the delegates after the class
        ''' define.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The settings value is only the starting address. Url is an ordinary property, so a
            ' caller can assign another endpoint after construction. Every later call goes to
            ' whatever Url holds when that call starts, so changing it between calls moves the
            ' following requests too.
            Me.Url = Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2
        End Sub

        ''' <summary>
        ''' Each event pairs with one delegate type declared after the class. VB gives every event a
        ''' hidden backing field named after the event with an Event suffix, and the completion
        ''' handler tests that field before raising.
        ''' </summary>
        Public Event PrepareSearchResultCompleted As PrepareSearchResultCompletedEventHandler
        Public Event GetUserNumByIDCompleted As GetUserNumByIDCompletedEventHandler
        Public Event HasUserCatCompleted As HasUserCatCompletedEventHandler
        Public Event ProcessEbayCatsCompleted As ProcessEbayCatsCompletedEventHandler
        Public Event GetUserCatCompleted As GetUserCatCompletedEventHandler
        Public Event GetEbayMapCompleted As GetEbayMapCompletedEventHandler
        Public Event SaveUserCatCompleted As SaveUserCatCompletedEventHandler
        ''' <summary>
        ''' The "Downloaded" events and the plain ones are separate events with separate argument
        ''' types. A handler attached to one of them never receives the other's completion.
        ''' </summary>
        Public Event DownloadSoldItemsPreviewListDownloadedCompleted As DownloadSoldItemsPreviewListDownloadedCompletedEventHandler
        Public Event DownloadSoldItemsPreviewListCompleted As DownloadSoldItemsPreviewListCompletedEventHandler
        Public Event GetValidSingleItemSellerCompleted As GetValidSingleItemSellerCompletedEventHandler
        Public Event DownloadSellingItemsPreviewListDownloadedCompleted As DownloadSellingItemsPreviewListDownloadedCompletedEventHandler
        Public Event DownloadSellingItemsPreviewListCompleted As DownloadSellingItemsPreviewListCompletedEventHandler
        Public Event DownloadUnsoldItemsPreviewListDownloadedCompleted As DownloadUnsoldItemsPreviewListDownloadedCompletedEventHandler
        Public Event DownloadUnsoldItemsPreviewListCompleted As DownloadUnsoldItemsPreviewListCompletedEventHandler

        ''' <summary>
        ''' These fields are typed for the SendOrPostCallback that
        ''' SoapHttpClientProtocol.InvokeAsync takes. InvokeAsync posts that callback to the
        ''' synchronization context captured when the call starts, and passes it the
        ''' InvokeCompletedEventArgs boxed as Object.
        ''' </summary>
        Private PrepareSearchResultOperationCompleted As System.Threading.SendOrPostCallback
        Private GetUserNumByIDOperationCompleted As System.Threading.SendOrPostCallback
        Private HasUserCatOperationCompleted As System.Threading.SendOrPostCallback
        Private ProcessEbayCatsOperationCompleted As System.Threading.SendOrPostCallback
        Private GetUserCatOperationCompleted As System.Threading.SendOrPostCallback
        Private GetEbayMapOperationCompleted As System.Threading.SendOrPostCallback
        Private SaveUserCatOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadSoldItemsPreviewListDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadSoldItemsPreviewListOperationCompleted As System.Threading.SendOrPostCallback
        Private GetValidSingleItemSellerOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadSellingItemsPreviewListDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadSellingItemsPreviewListOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadUnsoldItemsPreviewListDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        Private DownloadUnsoldItemsPreviewListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' When used as an InvokeAsync callback, it runs on the synchronization context captured at
        ''' the start of the call. In a UI program, that means subscribers run on the UI thread and
        ''' can touch controls without marshalling.
        ''' </summary>
        Private Sub OnDownloadUnsoldItemsPreviewListOperationCompleted(ByVal arg As Object)
            ' Reading the backing field first avoids building the argument object when nobody is
            ' subscribed. With no subscribers, the completion is dropped and nothing else happens.
            If (Not (Me.DownloadUnsoldItemsPreviewListCompletedEvent) Is Nothing) Then
                ' The cast requires arg to be an InvokeCompletedEventArgs. Any other object throws
                ' InvalidCastException here before any subscriber runs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array, the Error from a failed or faulted call, the Cancelled
                ' flag and the caller's UserState are all passed on unchanged. UserState lets a
                ' handler tell which of several overlapping requests has finished.
                RaiseEvent DownloadUnsoldItemsPreviewListCompleted(Me, New DownloadUnsoldItemsPreviewListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCatVer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCatVer() As Integer
            ' Invoke finds the operation by this string among the SOAP methods described on this
            ' class, so the string must match the function's own name exactly. Renaming one
            ' without the other breaks the call at run time. The empty array sends a request with
            ' no parameters.
            Dim results() As Object = Me.Invoke("GetCatVer", New Object() {})
            ' results(0) holds the deserialized return value. With Option Strict Off, CType is a
            ' run-time conversion, so a reply of an unexpected type fails here with an exception
            ' rather than at compile time.
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMappedCatNum", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMappedCatNum(ByVal iCatVer As Integer) As DataSet
            ' With Literal use and Wrapped style, each argument becomes a child element named
            ' after its parameter, inside an element named after the operation. Renaming iCatVer
            ' therefore changes the request the service receives.
            Dim results() As Object = Me.Invoke("GetMappedCatNum", New Object() {iCatVer})
            ' The DataSet is rebuilt from the schema and rows carried in the reply. CType leaves
            ' Nothing as Nothing, so a reply without a DataSet reaches the caller as Nothing.
            Return CType(results(0),DataSet)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCompressedCatFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCompressedCatFile() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The XmlElement attribute marks the return value as base64Binary. The reply therefore
            ' carries the bytes as base64 text, and the serializer decodes that text back into the
            ' array returned here.
            Dim results() As Object = Me.Invoke("GetCompressedCatFile", New Object() {})
            ' The whole array is returned at once, after the complete reply has been read and
            ' decoded, so its size is held in memory in full.
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCompressedCatFileSize", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCompressedCatFileSize() As Long
            ' The result is typed Long, so sizes beyond the Integer range fit without overflow.
            ' The value is whatever the service reports, and nothing here checks it against the
            ' bytes that GetCompressedCatFile returns.
            Dim results() As Object = Me.Invoke("GetCompressedCatFileSize", New Object() {})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ELUpload_AddNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ELUpload_AddNew(ByVal sUserName As String) As Integer
            ' sUserName is the only child element of the request. The Integer reply is cast and
            ' returned, and nothing in this class interprets its value.
            Dim results() As Object = Me.Invoke("ELUpload_AddNew", New Object() {sUserName})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddUploadFees", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUploadFees(ByVal sUserName As String, ByVal iItemCount As Integer) As Boolean
            ' The serializer matches array positions to this signature's parameters, so the user
            ' name must come first and the item count second. Swapping them in the array would
            ' send mismatched elements.
            Dim results() As Object = Me.Invoke("AddUploadFees", New Object() {sUserName, iItemCount})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SubmitItem3", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SubmitItem3(ByVal dsItem As DataSet, ByVal sUploadID As String, ByVal sUploadSpace As String) As String
            ' The DataSet is serialized with its schema into the request, followed by the two
            ' strings in that order. The request grows with the number of rows the DataSet holds.
            Dim results() As Object = Me.Invoke("SubmitItem3", New Object() {dsItem, sUploadID, sUploadSpace})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ELUpload_SetUploadCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ELUpload_SetUploadCount(ByVal sUploadID As String, ByVal iUploadCount As Integer) As Boolean
            ' The upload ID and the count are sent in signature order. The Boolean reply is
            ' returned as is. If the service cannot be reached, the call throws an exception
            ' rather than returning False.
            Dim results() As Object = Me.Invoke("ELUpload_SetUploadCount", New Object() {sUploadID, iUploadCount})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/checkInternet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkInternet() As Boolean
            ' Invoke throws on transport failure, so an unreachable service makes this call raise
            ' an exception instead of returning False. Callers that treat False as "offline" also
            ' need to handle that exception.
            Dim results() As Object = Me.Invoke("checkInternet", New Object() {})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllFeesForEL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllFeesForEL() As DataSet
            ' This call takes no parameters. The returned DataSet holds whatever tables the
            ' service put in the reply, deserialized as a whole.
            Dim results() As Object = Me.Invoke("GetAllFeesForEL", New Object() {})
            Return CType(results(0),DataSet)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFees_ClassifiedFee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFees_ClassifiedFee(ByVal sCatID As String) As Decimal
            ' The Decimal comes from an xs:decimal element, so it keeps its exact decimal value.
            ' It never passes through a binary floating-point type on the way.
            Dim results() As Object = Me.Invoke("GetFees_ClassifiedFee", New Object() {sCatID})
            Return CType(results(0),Decimal)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HasUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HasUser(ByVal sUserName As String) As String
            ' Unlike the Boolean checks, this answer comes back as a String, and the call returns
            ' it without parsing.
            Dim results() As Object = Me.Invoke("HasUser", New Object() {sUserName})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListerMajorVer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListerMajorVer() As Integer
            ' The major and minor numbers are fetched in two separate round trips. The two values
            ' are therefore read at different moments rather than together.
            Dim results() As Object = Me.Invoke("GetListerMajorVer", New Object() {})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListerMinorVer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListerMinorVer() As Integer
            ' This is the second of the two version reads, and its result is fetched independently
            ' of GetListerMajorVer's.
            Dim results() As Object = Me.Invoke("GetListerMinorVer", New Object() {})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListerForceUpdate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListerForceUpdate(ByVal iMajorVer As Integer, ByVal iMinorVer As Integer, ByVal sAppType As String) As String
            ' Two Integers and then a String are sent in that order. The String reply is returned
            ' without parsing, so any meaning it carries is decided by the caller.
            Dim results() As Object = Me.Invoke("GetListerForceUpdate", New Object() {iMajorVer, iMinorVer, sAppType})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidListerUser2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsValidListerUser2(ByVal sUserName As String) As Boolean
            ' Only the user name is sent, and the Boolean reply is returned unchanged.
            Dim results() As Object = Me.Invoke("IsValidListerUser2", New Object() {sUserName})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Key_Get", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Key_Get(ByVal sKey As String) As String
            ' sKey is sent, and the service's String value for it is returned. Nothing is cached,
            ' so each call makes a fresh round trip.
            Dim results() As Object = Me.Invoke("Key_Get", New Object() {sKey})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadItemsByArray", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadItemsByArray(ByVal sToken As String, ByVal itemArray As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both arguments are Strings, so itemArray travels as a single text value rather than
            ' as a SOAP array. The bytes come back base64-decoded, as with the other base64Binary
            ' results.
            Dim results() As Object = Me.Invoke("DownloadItemsByArray", New Object() {sToken, itemArray})
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCompressedPostageDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCompressedPostageDetail(ByVal sItemID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The item ID is the only parameter. The reply is base64Binary text, and the
            ' serializer turns it into the returned byte array.
            Dim results() As Object = Me.Invoke("GetCompressedPostageDetail", New Object() {sItemID})
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ListTillSold_Has", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListTillSold_Has(ByVal sItemID As String) As Boolean
            ' The item ID is sent alone, and the Boolean answer is returned as the service gives
            ' it.
            Dim results() As Object = Me.Invoke("ListTillSold_Has", New Object() {sItemID})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTorviVioToday", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTorviVioToday() As Date
            ' The Date is read from the server's reply, so it reflects the service's clock rather
            ' than the local machine's. The serializer converts the xs:dateTime text into the
            ' returned Date.
            Dim results() As Object = Me.Invoke("GetTorviVioToday", New Object() {})
            Return CType(results(0),Date)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCategoryFromServer2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategoryFromServer2() As DataSet
            ' This call takes no parameters. The DataSet is deserialized with whatever schema and
            ' rows the service sends, and Nothing passes through unchanged.
            Dim results() As Object = Me.Invoke("GetCategoryFromServer2", New Object() {})
            Return CType(results(0),DataSet)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateCategoryFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateCategoryFile() As String
            ' This call takes no parameters. The String the service returns is handed back
            ' unchanged.
            Dim results() As Object = Me.Invoke("CreateCategoryFile", New Object() {})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCategoryFilePath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategoryFilePath() As String
            ' The path string comes from the service as is. Nothing here checks whether it exists
            ' locally.
            Dim results() As Object = Me.Invoke("GetCategoryFilePath", New Object() {})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCategoryFileSize", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategoryFileSize() As Long
            ' The size is a Long reported by the service, not measured on this machine.
            Dim results() As Object = Me.Invoke("GetCategoryFileSize", New Object() {})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidLogin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsValidLogin(ByVal sUserName As String, ByVal sPassword As String) As Boolean
            ' Both strings go in the request body in signature order, user name first. The Boolean
            ' reply is returned as is.
            Dim results() As Object = Me.Invoke("IsValidLogin", New Object() {sUserName, sPassword})
            Return CType(results(0),Boolean)
        End Function
    End Class

    ''' <summary>
    ''' Handler signatures for completion events: each takes the sender and an argument object.
    ''' Types whose argument is a matching CompletedEventArgs class carry a typed result alongside
    ''' the common completion data.
    ''' </summary>
    Public Delegate Sub GetCompressedPostageDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetCompressedPostageDetailCompletedEventArgs)
    ''' <summary>
    ''' A handler declared with the plain AsyncCompletedEventArgs receives only Error, Cancelled and
    ''' UserState, with no result value. An operation using such a handler can report success or
    ''' failure but not returned data.
    ''' </summary>
    Public Delegate Sub CleanUpCategoryFileCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub SubmitItem3CompletedEventHandler(ByVal sender As Object, ByVal e As SubmitItem3CompletedEventArgs)
    Public Delegate Sub SubmitItem4CompletedEventHandler(ByVal sender As Object, ByVal e As SubmitItem4CompletedEventArgs)
    Public Delegate Sub SubmitItem5CompletedEventHandler(ByVal sender As Object, ByVal e As SubmitItem5CompletedEventArgs)
    Public Delegate Sub SubmitItem6CompletedEventHandler(ByVal sender As Object, ByVal e As SubmitItem6CompletedEventArgs)
    Public Delegate Sub GetLiveItemIDBySubmittedItemIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetLiveItemIDBySubmittedItemIDCompletedEventArgs)
    Public Delegate Sub ReceiveCompressedDataTesterCompletedEventHandler(ByVal sender As Object, ByVal e As ReceiveCompressedDataTesterCompletedEventArgs)
    Public Delegate Sub ReceiveUnCompressedDataTesterCompletedEventHandler(ByVal sender As Object, ByVal e As ReceiveUnCompressedDataTesterCompletedEventArgs)
    Public Delegate Sub GetUpdaterPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdaterPathCompletedEventArgs)
    Public Delegate Sub GetTorviVioTodayCompletedEventHandler(ByVal sender As Object, ByVal e As GetTorviVioTodayCompletedEventArgs)
    Public Delegate Sub SubmitItem2CompletedEventHandler(ByVal sender As Object, ByVal e As SubmitItem2CompletedEventArgs)
    Public Delegate Sub GetCustomCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomCategoryCompletedEventArgs)
    Public Delegate Sub CreateCustomCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As CreateCustomCategoryCompletedEventArgs)
    Public Delegate Sub ChangeCustomCategoryNameCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeCustomCategoryNameCompletedEventArgs)
    Public Delegate Sub DeleteCustomCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCustomCategoryCompletedEventArgs)
    ''' <summary>
    ''' This run of delegates, up to the item-list ones, also uses the plain
    ''' AsyncCompletedEventArgs. Their handlers therefore see completion status only.
    ''' </summary>
    Public Delegate Sub AddUploadFeesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub ELUpload_AddNewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub ELUpload_SetUploadCountCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetCatVerCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub IsValidTorviVioUserCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetELUpdateMsgCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetCategoryFromServer2CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetTestDataFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetMappedCatNumCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub IsUserRegisteredCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetListerMajorVerCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetListerMinorVerCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetListerForceUpdateCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_FrontpageCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_CategorySpecialCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_BoldCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_HighlightCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_ListerBaseCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_MaxFeeCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_CarsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_PetsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_BoatsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_PropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_BikesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_ELCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetFees_ClassifiedFeeCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetAllFeesForELCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetSoldItemsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetUnSoldItemsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub CalculateScheduleTimeCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' From here on, each delegate takes its own argument type, which pairs it with an operation
    ''' that returns a value.
    ''' </summary>
    Public Delegate Sub GetSellingItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSellingItemsCompletedEventArgs)
    Public Delegate Sub GetTorviVioURLListCompletedEventHandler(ByVal sender As Object, ByVal e As GetTorviVioURLListCompletedEventArgs)
    Public Delegate Sub GetTorviVioURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetTorviVioURLCompletedEventArgs)
    ''' <summary>
    ''' These delegates match, one for one, the events declared inside the class. Changing a
    ''' signature here changes what every subscriber of that event must accept.
    ''' </summary>
    Public Delegate Sub PrepareSearchResultCompletedEventHandler(ByVal sender As Object, ByVal e As PrepareSearchResultCompletedEventArgs)
    Public Delegate Sub GetUserNumByIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserNumByIDCompletedEventArgs)
    Public Delegate Sub HasUserCatCompletedEventHandler(ByVal sender As Object, ByVal e As HasUserCatCompletedEventArgs)
    Public Delegate Sub ProcessEbayCatsCompletedEventHandler(ByVal sender As Object, ByVal e As ProcessEbayCatsCompletedEventArgs)
    Public Delegate Sub GetUserCatCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCatCompletedEventArgs)
    Public Delegate Sub GetEbayMapCompletedEventHandler(ByVal sender As Object, ByVal e As GetEbayMapCompletedEventArgs)
    Public Delegate Sub SaveUserCatCompletedEventHandler(ByVal sender As Object, ByVal e As SaveUserCatCompletedEventArgs)
    ''' <summary>
    ''' The "Downloaded" handler and the plain handler for sold items take different argument types,
    ''' matching their separate events.
    ''' </summary>
    Public Delegate Sub DownloadSoldItemsPreviewListDownloadedCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadSoldItemsPreviewListDownloadedCompletedEventArgs)
    Public Delegate Sub DownloadSoldItemsPreviewListCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadSoldItemsPreviewListCompletedEventArgs)
    Public Delegate Sub GetValidSingleItemSellerCompletedEventHandler(ByVal sender As Object, ByVal e As GetValidSingleItemSellerCompletedEventArgs)
    Public Delegate Sub DownloadSellingItemsPreviewListDownloadedCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadSellingItemsPreviewListDownloadedCompletedEventArgs)
    Public Delegate Sub DownloadSellingItemsPreviewListCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadSellingItemsPreviewListCompletedEventArgs)
    Public Delegate Sub DownloadUnsoldItemsPreviewListDownloadedCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadUnsoldItemsPreviewListDownloadedCompletedEventArgs)
    ''' <summary>
    ''' This is the signature of DownloadUnsoldItemsPreviewListCompleted, the event raised by the
    ''' completion handler with arguments built from InvokeCompletedEventArgs.
    ''' </summary>
    Public Delegate Sub DownloadUnsoldItemsPreviewListCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadUnsoldItemsPreviewListCompletedEventArgs)

End Namespace
