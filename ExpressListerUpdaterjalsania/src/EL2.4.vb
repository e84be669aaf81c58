Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorviVioWS_Stage

    '''<remarks>The vShop custom-category methods that frmVShopManager calls. Each returning DataSet holds the user's
    '''categories afterwards: table "CustomCategory" with CatNum, CatName and ParentNum (0 = top level).</remarks>
    Partial Public Class EL2

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomCategory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomCategory(ByVal sUserName As String) As DataSet
            ' The argument array carries only the user name, so the service picks whose categories
            ' come back by that name alone.
            Dim results() As Object = Me.Invoke("GetCustomCategory", New Object() {sUserName})
            ' Invoke puts the return value first in results, ahead of any out parameters; this
            ' method has none, so the DataSet is at index 0.
            Return CType(results(0),DataSet)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateCustomCategory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateCustomCategory(ByVal sUserName As String, ByVal sCatName As String, ByVal iParentNum As Integer) As DataSet
            ' The arguments go in declared order: user, category name, then parent number. For
            ' example, iParentNum 0 makes a top-level category, and 12 places the new category
            ' under category 12.
            Dim results() As Object = Me.Invoke("CreateCustomCategory", New Object() {sUserName, sCatName, iParentNum})
            ' The server sends back the refreshed category list rather than the new number, so a
            ' caller finds the new CatNum by looking it up in this DataSet.
            Return CType(results(0),DataSet)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ChangeCustomCategoryName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeCustomCategoryName(ByVal sUserName As String, ByVal iCatNum As Integer, ByVal sCatName As String) As Boolean
            ' In this call the category number comes before the name, which is the reverse of
            ' CreateCustomCategory's name-then-parent order, so arguments must not be copied
            ' across unchanged.
            Dim results() As Object = Me.Invoke("ChangeCustomCategoryName", New Object() {sUserName, iCatNum, sCatName})
            ' Only this call returns a Boolean instead of the list, so a caller must call
            ' GetCustomCategory afterwards to see the renamed category.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomCategory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCustomCategory(ByVal sUserName As String, ByVal iCatNum As Integer) As DataSet
            ' The category is chosen by CatNum, not by name, so categories that share a name stay
            ' distinct.
            Dim results() As Object = Me.Invoke("DeleteCustomCategory", New Object() {sUserName, iCatNum})
            Return CType(results(0),DataSet)
        End Function
    End Class
End Namespace
