Imports VelviDex

''' <summary>
''' This interface takes the parameterised reports query and,
''' create the required questions to be asked, 
''' upon producing the paramter values it converts any questions into values there by producing the final sql statement
''' </summary>
Public Interface IGetParameters
    '''<summary>
    ''' This interface creates a form for entering report paramters, returns false if cancel is selected
    ''' It also converts DB and Intrincic values acording to the parameters type
    ''' upon populating it replaces its own SQLstatment (Parent Reports query) with the data values as entered. 
    ''' </summary>
    Function getParameterValues() As Boolean

End Interface
