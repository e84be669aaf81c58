' Acts as a SOAP client for a remote web service by inheriting the framework's SOAP HTTP client
' protocol, which serializes arguments into a request, posts it over HTTP and deserializes the
' reply. Each remote operation has a completion event declared here, and the handler delegate type
' of each event fixes how an asynchronous result reaches subscribers. PrepareSearchResult shows
' the blocking path, sending one keyword and returning the reply as a DataSet. Its Async overload
' starts the same operation without blocking by forwarding to the two-argument overload of the
' same name.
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
    
    ''' <summary>
    ''' Completion events are declared one per remote operation, and each event's delegate type
    ''' fixes the signature a subscriber's handler must match.
    ''' </summary>
    Public Event GetCompressedPostageDetailCompleted As GetCompressedPostageDetailCompletedEventHandler
    
    Public Event CleanUpCategoryFileCompleted As CleanUpCategoryFileCompletedEventHandler
    
    Public Event SubmitItem3Completed As SubmitItem3CompletedEventHandler
    
    Public Event SubmitItem4Completed As SubmitItem4CompletedEventHandler
    
    Public Event SubmitItem5Completed As SubmitItem5CompletedEventHandler
    
    Public Event SubmitItem6Completed As SubmitItem6CompletedEventHandler
    
    Public Event GetLiveItemIDBySubmittedItemIDCompleted As GetLiveItemIDBySubmittedItemIDCompletedEventHandler
    
    Public Event ReceiveCompressedDataTesterCompleted As ReceiveCompressedDataTesterCompletedEventHandler
    
    Public Event ReceiveUnCompressedDataTesterCompleted As ReceiveUnCompressedDataTesterCompletedEventHandler
    
    Public Event GetUpdaterPathCompleted As GetUpdaterPathCompletedEventHandler
    
    Public Event GetTorviVioTodayCompleted As GetTorviVioTodayCompletedEventHandler
    
    Public Event SubmitItem2Completed As SubmitItem2CompletedEventHandler
    
    Public Event GetCustomCategoryCompleted As GetCustomCategoryCompletedEventHandler
    
    Public Event CreateCustomCategoryCompleted As CreateCustomCategoryCompletedEventHandler
    
    Public Event ChangeCustomCategoryNameCompleted As ChangeCustomCategoryNameCompletedEventHandler
    
    Public Event DeleteCustomCategoryCompleted As DeleteCustomCategoryCompletedEventHandler
    
    Public Event AddUploadFeesCompleted As AddUploadFeesCompletedEventHandler
    
    Public Event ELUpload_AddNewCompleted As ELUpload_AddNewCompletedEventHandler
    
    Public Event ELUpload_SetUploadCountCompleted As ELUpload_SetUploadCountCompletedEventHandler
    
    Public Event GetCatVerCompleted As GetCatVerCompletedEventHandler
    
    Public Event IsValidTorviVioUserCompleted As IsValidTorviVioUserCompletedEventHandler
    
    Public Event GetELUpdateMsgCompleted As GetELUpdateMsgCompletedEventHandler
    
    Public Event GetCategoryFromServer2Completed As GetCategoryFromServer2CompletedEventHandler
    
    Public Event GetTestDataFromServerCompleted As GetTestDataFromServerCompletedEventHandler
    
    Public Event GetMappedCatNumCompleted As GetMappedCatNumCompletedEventHandler
    
    Public Event IsUserRegisteredCompleted As IsUserRegisteredCompletedEventHandler
    
    Public Event GetListerMajorVerCompleted As GetListerMajorVerCompletedEventHandler
    
    Public Event GetListerMinorVerCompleted As GetListerMinorVerCompletedEventHandler
    
    Public Event GetListerForceUpdateCompleted As GetListerForceUpdateCompletedEventHandler
    
    Public Event GetFees_FrontpageCompleted As GetFees_FrontpageCompletedEventHandler
    
    Public Event GetFees_CategorySpecialCompleted As GetFees_CategorySpecialCompletedEventHandler
    
    Public Event GetFees_BoldCompleted As GetFees_BoldCompletedEventHandler
    
    Public Event GetFees_HighlightCompleted As GetFees_HighlightCompletedEventHandler
    
    Public Event GetFees_ListerBaseCompleted As GetFees_ListerBaseCompletedEventHandler
    
    Public Event GetFees_MaxFeeCompleted As GetFees_MaxFeeCompletedEventHandler
    
    Public Event GetFees_CarsCompleted As GetFees_CarsCompletedEventHandler
    
    Public Event GetFees_PetsCompleted As GetFees_PetsCompletedEventHandler
    
    Public Event GetFees_BoatsCompleted As GetFees_BoatsCompletedEventHandler
    
    Public Event GetFees_PropertiesCompleted As GetFees_PropertiesCompletedEventHandler
    
    Public Event GetFees_BikesCompleted As GetFees_BikesCompletedEventHandler
    
    Public Event GetFees_ELCompleted As GetFees_ELCompletedEventHandler
    
    Public Event GetFees_ClassifiedFeeCompleted As GetFees_ClassifiedFeeCompletedEventHandler
    
    Public Event GetAllFeesForELCompleted As GetAllFeesForELCompletedEventHandler
    
    Public Event GetSoldItemsCompleted As GetSoldItemsCompletedEventHandler
    
    Public Event GetUnSoldItemsCompleted As GetUnSoldItemsCompletedEventHandler
    
    Public Event CalculateScheduleTimeCompleted As CalculateScheduleTimeCompletedEventHandler
    
    Public Event GetSellingItemsCompleted As GetSellingItemsCompletedEventHandler
    
    Public Event GetTorviVioURLListCompleted As GetTorviVioURLListCompletedEventHandler
    
    Public Event GetTorviVioURLCompleted As GetTorviVioURLCompletedEventHandler
    
    ''' <summary>
    ''' The attribute sets the SOAP action, the request and response namespaces, literal encoding
    ''' and wrapped parameters, so sKeyword travels as a child element of an element named after the
    ''' operation. Changing any of these values changes the request the service receives, and the
    ''' service may no longer match it.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PrepareSearchResult", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function PrepareSearchResult(ByVal sKeyword As String) As DataSet
        ' Invoke takes the operation name and the arguments in declaration order. It blocks until
        ' the reply arrives and raises an exception on a SOAP fault or a transport failure, so no
        ' partial result is returned.
        Dim results() As Object = Me.Invoke("PrepareSearchResult", New Object() {sKeyword})
        ' The first element of the returned array holds the operation's return value, and any
        ' output parameters would follow it. A reply with no result element yields Nothing here
        ' rather than an empty DataSet.
        Return CType(results(0),DataSet)
    End Function
    
    Public Overloads Sub PrepareSearchResultAsync(ByVal sKeyword As String)
        ' Nothing is passed as the user state, so a completion started through this overload
        ' carries no caller token that could tell overlapping calls apart.
        Me.PrepareSearchResultAsync(sKeyword, Nothing)
    End Sub
    
End Class

End Namespace
