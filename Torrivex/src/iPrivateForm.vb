''' <summary>
''' Declares five members that an implementing form must provide for refreshing customer and region
''' lists.
''' </summary>
Public Interface iPrivateForm
    Function UpdateCustomerSelectionList() As Boolean
    Sub RefreshCustomerList()
    Sub PopulateRegion()
    Sub RefreshLocateRegionList()
    Sub SelectNewCustomer(ByVal NewCustomer As String)
End Interface
