Imports VelviDex

''' <summary>
''' Reporting object collection interface
''' </summary>
Public Interface IReportSource
    
    ''' <summary>
    ''' Returns a collection of unpupulated reports allowed for the provided Catetory and Access level
    ''' </summary>
    ''' <returns>Populated Reports collection</returns>
    Function GetList(ByVal Category As Integer, ByVal AccessLevel As Integer) As Collection
End Interface
