Imports System.Threading
Partial Public Class frmMainForm
    Private w As Long
    Private h As Long
    Private im As ItemManager
    Private strUniqueName As String
    Private MyLogin As Login
    Private dsUsers As DataSet
    ''' <summary>
    ''' ArrayList stores its elements as Object, so values read from LastCat must be cast back to
    ''' their real type.
    ''' </summary>
    Private LastCat As ArrayList
    Private dtSelectedItems As DataTable
    Private dsCatV2 As DataSet
    ''' <summary>
    ''' Threading.Thread here and plain Thread on later lines name the same System.Threading.Thread
    ''' type, because the file imports System.Threading.
    ''' </summary>
    Private thd As Threading.Thread
    Private thd2 As Threading.Thread
    Private thd3 As Threading.Thread
    Private thdLoadData As Threading.Thread
    Private thdWaitingUpload As Thread
    Private thdWaitingImport As Thread
    ''' <summary>
    ''' These buttons are WithEvents, so Handles clauses follow whichever instance is assigned. A
    ''' replacement button picks up its handlers without an AddHandler call.
    ''' </summary>
    Friend WithEvents btnCancelDownload As System.Windows.Forms.Button
    Friend WithEvents btnCancelUpload As System.Windows.Forms.Button
    Friend WithEvents btnCancelImport As System.Windows.Forms.Button
    Private thdUpload As Thread
    Private thdImport As Thread
    Private dsSelectedItemsToUpload As DataSet
    Private cMappedTable As DataTable
    ''' <summary>
    ''' Both Collection fields use the Visual Basic Collection, whose items are indexed from 1
    ''' rather than 0 and can also be looked up by a string key.
    ''' </summary>
    Private cDefaultValues As Collection
    Private cItemDetails As Collection
    Private xmldoc As Xml.XmlDocument
    Public iSec As Integer
    Public bDownloadCancel As Boolean
    Public sItemArray As String
    Public sDownloadType As String
    Public iIsSold As Integer
    Private dtMissingImg As DataTable
End Class
