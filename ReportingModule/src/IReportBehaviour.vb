Imports VelviDex

''' <summary>
''' interface to control the output of the report (WebReportView)
''' </summary>
Public Interface IReportBehaviour
    Function Produce() As Boolean

End Interface
