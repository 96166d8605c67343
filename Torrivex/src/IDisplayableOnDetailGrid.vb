''' <summary>
''' Items shown on a detail grid expose text, category titles and an ID, and build their own grid
''' cell.
''' </summary>
Public Interface IDisplayableOnDetailGrid
    ReadOnly Property getValueDesc As String
    ReadOnly Property getSubCatTitle As String
    ReadOnly Property getCatTitle As String
    ReadOnly Property getID As String
    Function ConfigureCell(Optional ByVal isInvoicedDisabled As Boolean = False) As DataGridViewCell
End Interface
