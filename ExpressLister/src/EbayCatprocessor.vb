Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Diagnostics

''' <summary>
''' Builds a category map from marketplace category IDs to TorviVio categories using the EL2 service
''' and saves it as catMap.xml beside the executable. The map table is built once per instance and
''' is never cleared here.
''' </summary>
Public Class EbayCatProcessor
    ' Data Table to store output of the mapping process...
    Private dtMap As DataTable
    ' Create an TorviVio Service...
    Private oz As New TorviVioWS_Stage.EL2

    ''' <summary>
    ''' The column names here must match the names read in UsedEbayCat, because rows are filled by
    ''' column name.
    ''' </summary>
    Public Sub New()
        ' Create columns...
        dtMap = New DataTable("CatMap")
        Dim colEbayCatID As New DataColumn("EbayCatID")
        colEbayCatID.DataType = Type.GetType("System.Int32")
        Dim colEbayCat As New DataColumn("EbayCatTree")
        colEbayCat.DataType = Type.GetType("System.String")
        Dim colTorvivioCatID As New DataColumn("TorvivioCatID")
        colTorvivioCatID.DataType = Type.GetType("System.Int32")
        Dim colTorvivioCat As New DataColumn("TorvivioCatTree")
        colTorvivioCat.DataType = Type.GetType("System.String")
        Dim colCorrectMatc As New DataColumn("CorrectMatch")
        colCorrectMatc.DataType = Type.GetType("System.String")
        ' Adding columns into the Map datatable...
        dtMap.Columns.Add(colEbayCatID)
        dtMap.Columns.Add(colEbayCat)
        dtMap.Columns.Add(colTorvivioCatID)
        dtMap.Columns.Add(colTorvivioCat)
        dtMap.Columns.Add(colCorrectMatc)
    End Sub

    'Processes the ebay cats from list of given cats...
    ' Input --> 
    '       iUsernum - Int - User Number
    '       iEbayCats - ArrayList - Ebay Cats id
    Public Function UsedEbayCat(ByVal iUserNum As Integer, ByVal iEbayCats As ArrayList) As Integer
        Try
            Dim iRond As Integer
            ' Fetch the user as well as TorviVio Category from the database by using TorviVioWS.ProcessEbayCat...
            Dim lUserCatId(iEbayCats.Count - 1) As Integer
            Dim iListEbayCat As ArrayList
            ' Hold the ebay categories which are not mapped yet...
            iListEbayCat = New ArrayList
            ' Create array to send to server...
            For iRond = 0 To iEbayCats.Count - 1
                ' Entries that are not numeric are skipped, and their slot in the array keeps its
                ' default of 0. The array sent to the service is always as long as the input list.
                If IsNumeric(iEbayCats(iRond)) = True Then
                    lUserCatId(iRond) = CType(iEbayCats(iRond), Integer)
                    iListEbayCat.Add(iEbayCats(iRond))
                End If
            Next
            Dim dt As DataTable
            Dim dset As New DataSet
            dset = oz.ProcessEbayCats(iUserNum, lUserCatId)
            If dset Is Nothing = False Then
                    ' Process first the user cat as per given username...
                    If dset.Tables.Contains("UserCat") = True Then
                        dt = dset.Tables("UserCat")
                        Dim iEbayCatIndex As Integer
                        ' Find the user ebay -> torvivio cat structure...
                        For Each drow As DataRow In dt.Rows
                            If IsNumeric(drow("EbayCatID")) Then
                                ' ArrayList.IndexOf compares with Equals, so a row ID matches only
                                ' when its boxed type and its value both equal the input entry.
                                iEbayCatIndex = iListEbayCat.IndexOf(drow("EbayCatID"))
                                If iEbayCatIndex > -1 Then
                                    ' Removing the ID means each requested ID is mapped once.
                                    ' Because UserCat is processed before EbayCat, a user mapping
                                    ' takes precedence over the default one. A duplicated input ID
                                    ' stays listed once per copy, so it can be matched once per
                                    ' copy.
                                    iListEbayCat.RemoveAt(iEbayCatIndex)
                                Else
                                    ' Rows for IDs that were not requested, or that a user mapping
                                    ' already took, are left out of the map.
                                    Continue For
                                End If
                                ' add into the Map datatable...
                                Dim drCol As DataRow = dtMap.NewRow
                                drCol("EbayCatID") = drow("EbayCatID")
                                drCol("EbayCatTree") = drow("EbayCatTree")
                                drCol("TorvivioCatID") = drow("TorvivioCatID")
                                drCol("TorvivioCatTree") = drow("TorvivioCatTree")
                                drCol("CorrectMatch") = "Done"
                                dtMap.Rows.Add(drCol)
                            End If
                        Next
                    End If
                    If dset.Tables.Contains("EbayCat") = True Then
                        dt = dset.Tables("EbayCat")
                        Dim iEbayCatIndex As Integer
                        ' Find the default ebay -> torvivio cat structure
                        For Each drow As DataRow In dt.Rows
                            If IsNumeric(drow("EbayCatID")) Then
                                iEbayCatIndex = iListEbayCat.IndexOf(drow("EbayCatID"))
                                If iEbayCatIndex > -1 Then
                                    iListEbayCat.RemoveAt(iEbayCatIndex)
                                Else
                                    Continue For
                                End If
                                ' add into the Map datatable...
                                Dim drCol As DataRow = dtMap.NewRow
                                drCol("EbayCatID") = drow("EbayCatID")
                                drCol("EbayCatTree") = drow("EbayCatTree")
                                drCol("TorvivioCatID") = drow("TorvivioCatID")
                                ' A TorvivioCatID of 0 marks a default mapping with no TorviVio
                                ' category.
                                If drow("TorvivioCatID") = 0 Then
                                    drCol("TorvivioCatTree") = "Not Matched"
                                Else
                                    drCol("TorvivioCatTree") = drow("TorvivioCatTree")
                                End If
                                ' Only a mapping to a TorviVio leaf category counts as a correct
                                ' match. Any other mapping is flagged "Incorrect".
                                If drow("TorvivioLeaf") = True Then
                                    drCol("CorrectMatch") = "Done"
                                Else
                                    drCol("CorrectMatch") = "Incorrect"
                                End If
                                dtMap.Rows.Add(drCol)
                            End If
                        Next
                        ' The ebay categories, those don't have proper links will be added here...
                        For Each icEbaycat As Object In iListEbayCat
                            ' IDs still in the list had no row in either table. They are added
                            ' only when the EbayCat table is present.
                            If IsNumeric(icEbaycat) Then
                                Dim drCol As DataRow = dtMap.NewRow
                                drCol("EbayCatID") = CType(icEbaycat, Integer)
                                drCol("EbayCatTree") = "== Category NOT Found =="
                                drCol("TorvivioCatID") = 0
                                drCol("TorvivioCatTree") = ""
                                drCol("CorrectMatch") = ""
                                dtMap.Rows.Add(drCol)
                            End If
                        Next
                    End If
                    ' The count includes rows added by earlier calls on this instance. If the
                    ' service returns Nothing, the count is not assigned and the function returns
                    ' 0.
                    UsedEbayCat = dtMap.Rows.Count
            End If
            ' Save Datatable into XML format...
            Dim dsSave As New DataSet
            If dsSave Is Nothing = False Then
                Dim sPath As String = Application.StartupPath & "\catMap.xml"
                dsSave.Tables.Add(dtMap.Copy())
                ' WriteSchema stores the column types with the data, so the integer ID columns
                ' read back as integers.
                dsSave.WriteXml(sPath, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            ' Any exception, including one raised while saving, returns -1 and shows nothing to
            ' the user.
            Return -1
        End Try
    End Function


End Class
