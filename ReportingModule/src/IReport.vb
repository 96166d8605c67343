Imports VelviDex
''' <summary>
''' Primary report interface, Parent and child reports are created using the this interface
''' </summary>
Public Interface IReport
    Function Produce() As Boolean
    Sub ChangeReportBehaviour(ByVal NewBehaviour As IReportBehaviour)
    Sub ChangeParameterBehaviour(ByVal newBehaviour As IGetParameters)

    Property Name() As String
    Property Parameters() As Collection
    Property Query() As String
    Property OriginalQuery() As String
    Property Description() As String
    Property OriginalSubTitle() As String
    ReadOnly Property SubTitle() As String
    Property QueryName() As String
    Property File() As String
    Property FileBytes() As Byte()
    Property FilePath() As String


End Interface
