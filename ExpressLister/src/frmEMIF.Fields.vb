Partial Public Class frmEMIF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One flag is shared by all amount boxes, so each box sets it again from its own text on focus
    ''' and on every change.
    ''' </summary>
    Dim DecimalPoint As Boolean

    ''' <summary>
    ''' The listings picked in the main grid, taken from frmMainForm.SelectedItems when the form
    ''' loads.
    ''' </summary>
    Private dtSelectedItems As DataTable

    ''' <summary>
    ''' True (OK) disposes the form after EditBulkItems; False (Apply) keeps it open for the items
    ''' not yet edited.
    ''' </summary>
    Public CloseForm As Boolean

    ''' <summary>
    ''' The category data from CTV2.bin, read once by LoadCatV2DataSet.
    ''' </summary>
    Private dsCatV2 As DataSet

End Class
