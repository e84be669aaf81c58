' Holds the main form's shared state as form-level fields, builds the designer controls when the
' form is constructed, and frees the designer component container when the form is disposed. Most
' fields start as empty strings, False flags or zero. Row and mode fields start at -1, a value
' that marks "not set" for them.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports TreeViewDataAccess.BusinessLogic
Imports ExpressLister.clsUtilities
Imports ExpressLister.modCommon
Imports System.Environment
Imports ExpressLister.frmBatchUpdatePictures
Imports ExpressLister.clsLister
Imports System.Text.DecoderReplacementFallback
Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports ExpressLister.Globals

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public sCatId As String = ""
    Private tvCatV2 As New TreeView

#Region "Declarations:"

    Private blnRead As Boolean = False
    Private IsDataGridItemDragged As Boolean = False
    Private NodeTagID As Integer = 0
    Private ItemID As Integer = 0

    Private cPic1PathName As String = ""
    Private cPic2PathName As String = ""
    Private cPic3PathName As String = ""
    Private cPicUnvail As String = "C:\Temp\picunavail.jpg"
    Private FileNameToImport As String = ""

    Private MaxActID As Integer = 0

    Private DownloadComplete As Boolean = False
    Private UploadComplete As Boolean = False
    Private ImportComplete As Boolean = False

    Public ItemCopied As New ArrayList()
    Public IsCopied As Integer = 0
    Private aLastSearches As New ArrayList()
    Private aLastReplace As New ArrayList()
    Private LastSearchedTable As String = ""
    ''' <summary>
    ''' Starting at -1 keeps this below any zero-based row index, so no row counts as found yet.
    ''' </summary>
    Private iLastFoundRow As Integer = -1
    Private dgvTableSourceName As String = ""
    Private dgvItems As New ArrayList()
    Private HasCatUpdate As Boolean = False
    Private lblStatus As New Windows.Forms.Label
    Private StartTime As Integer = 0
    Private StartHour As Integer = 0
    Private el As New AppLog
    Private UploadAllItems As Boolean = False
    Private IsMouseDown As Boolean = False
    Private bHasAutoRelist As Boolean = False
    Private cSellingFormat As String = "" 'FIXED OR AUCTION
    Private DGVNoItemsSelected As Integer = 0
    Private MajorVer_CLient As Integer = 0
    Private MinorVer_Client As Integer = 0
    ''' <summary>
    ''' -1 means no grid row is being edited, since valid row indexes start at 0.
    ''' </summary>
    Public EditRowIndex As Integer = -1
    Private TargetImportTable As String = ""
    Private cShowFee As Boolean = True
    Private sTargetMappingTable As String = ""
    Private FolderInUse As Boolean = False
    ''' <summary>
    ''' The cell is created on its own and is not yet attached to any grid.
    ''' </summary>
    Private cell2 As DataGridViewCell = New DataGridViewTextBoxCell()
    Public IsWritingToFile As Boolean = False
    ''' <summary>
    ''' -1 falls outside the 0 and 1 codes in the trailing comment, so no import source is chosen at
    ''' start.
    ''' </summary>
    Private ImportFrom As Integer = -1 '0=EXCEL,1=AccesS
    Public UserIDChange As String = ""
#End Region

    ''' <summary>
    ''' InitializeComponent has to run here so that the designer controls exist before any other
    ''' code of the form touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only disposed on an explicit Dispose, not from the finalizer. The
        ' Nothing check covers forms whose designer never created one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the Form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
