Imports VelviDex
''' <summary>
''' Report which produces a web based output (WebReportView)
''' </summary>
Public Class WebReport
    Implements IReport
    Private classQueryName As String
    Private classSubTitle As String
    Private classOriginalSubTitle As String
    Private ProductionBehaviour As IReportBehaviour
    Private GetParameterBehaviour As IGetParameters


    'collection
    Private classParameters As Collection

    Private className As String
    Private classDescription As String
    Private classQuery As String
    Private classOriginalQuery As String
    Private classFile As String
    Private classFileBytes As Byte()
    Private classFilePath As String
    ''' <summary>
    ''' Replaces the Reports paramters with parameter values
    ''' </summary>
    ''' <returns>True if successfull</returns>
    Private Function CreateWhereClause() As Boolean

        Try
            Dim Success As Boolean = GetParameterBehaviour.getParameterValues

            'Return False if the user has clicked cancel on the paramter screen.
            If Success = False Then
                Return False
            End If
            
            Dim sqlString As String = OriginalQuery

            'compair with paramter collection, swap if applicable.
            If classParameters.Count <> 0 Then
                Dim Location As Integer
                Dim EndOfString As Integer
                Location = sqlString.IndexOf("[")
                EndOfString = sqlString.IndexOf("]")
                While Location <> -1
                    Dim ParameterName As String = sqlString.Substring(Location + 1, EndOfString - (Location + 1))
                    Dim Parameter As Parameter
                    Parameter = classParameters(ParameterName)
                    sqlString = sqlString.Replace("[" & ParameterName & "]", Parameter.Value)
                    Location = sqlString.IndexOf("[")
                    EndOfString = sqlString.IndexOf("]")
                End While

            End If
            classQuery = sqlString
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "CreateWhereClause: System was unable to complete the operation", "ERROR IN CreateWhereClause")
            End If
            Return False
        Finally
        End Try
    End Function

    
    Private Function CreateSubTitle() As Boolean
        Try
            Dim sqlString As String = OriginalSubTitle
            Dim Location As Integer
            Dim EndOfString As Integer
            If classParameters.Count <> 0 Then
                Location = sqlString.IndexOf("[")
                EndOfString = sqlString.IndexOf("]")
                While Location <> -1
                    Dim ParameterName As String = sqlString.Substring(Location + 1, EndOfString - (Location + 1))
                    Dim Parameter As Parameter
                    Parameter = classParameters(ParameterName)
                    sqlString = sqlString.Replace("[" & ParameterName & "]", Parameter.DisplayValue)
                    Location = sqlString.IndexOf("[")
                    EndOfString = sqlString.IndexOf("]")
                End While
            End If
            classSubTitle = sqlString
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "CreateSubTitle: System was unable to complete the operation", "ERROR IN CreateSubTitle")
            End If
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Report Name
    ''' </summary>
    Public Property Name() As String Implements IReport.Name
        Get
            Return className
        End Get
        Set(ByVal Value As String)
            className = Value
        End Set
    End Property

    '''<summary>
    '''allows access to the report parameters, is populated by the data base during production 
    ''' </summary>
    Public Property Parameters() As Collection Implements IReport.Parameters
        Get
            Return classParameters
        End Get
        Set(ByVal Value As Collection)
            classParameters = Value
        End Set
    End Property
    Public Sub New()
        Parameters = New Collection
    End Sub

    ''' <summary>
    ''' Overriden, created to enable data binding and printing of reports
    ''' </summary>
    Public Overrides Function ToString() As String
        Return className
    End Function

    ''' <summary>
    ''' Allows the output (Reportview) of the report to be changed dynamically, avoids direct varialbes 
    ''' </summary>
    ''' <param name="NewBehaviour">Takes only IReportBehaviour specific objects</param>
    Public Sub ChangeReportBehaviour(ByVal NewBehaviour As IReportBehaviour) Implements IReport.ChangeReportBehaviour
        ProductionBehaviour = NewBehaviour
    End Sub


    ''' <summary>
    ''' Calls the production behavour of ProductionBehaviour class 
    ''' </summary>
    ''' <remarks>since the production behaviour is it self, delagated, this script is calling the OTHER class' </remarks>
    Public Function Produce() As Boolean Implements IReport.Produce
        Dim WhereClauseSuccess As Boolean = CreateWhereClause()

        CreateSubTitle()
        'Only try and report if wheree clause was succesfull
        If WhereClauseSuccess Then
            Return ProductionBehaviour.Produce()
        End If

    End Function

    ''' <summary>
    ''' Allows rhe paramters behaviour to be changed, from form based to screen
    ''' </summary>
    ''' <param name="newBehaviour">Takes only IGetParameters specific objects</param>
    Public Sub ChangeParameterBehaviour(ByVal newBehaviour As IGetParameters) Implements IReport.ChangeParameterBehaviour
        GetParameterBehaviour = newBehaviour
    End Sub


    Public Overloads Property Description() As String Implements IReport.Description
        Get
            Return classDescription
        End Get
        Set(ByVal value As String)
            classDescription = value
        End Set
    End Property

    Public Overloads Property Query() As String Implements IReport.Query
        Get
            Return classQuery
        End Get
        Set(ByVal value As String)
            classQuery = value
        End Set
    End Property
    ''' <summary>
    ''' Subtitle text, is created based on parameters
    ''' </summary>
    Public ReadOnly Property SubTitle() As String Implements IReport.SubTitle
        Get
            Return classSubTitle
        End Get
    End Property
    Public Overloads Property OriginalSubTitle() As String Implements IReport.OriginalSubTitle
        Get
            Return classOriginalSubTitle
        End Get
        Set(ByVal value As String)
            classOriginalSubTitle = value
        End Set
    End Property

    Public Overloads Property QueryName() As String Implements IReport.QueryName
        Get
            Return classQueryName
        End Get
        Set(ByVal value As String)
            classQueryName = value
        End Set
    End Property

    Public Overloads Property File() As String Implements IReport.File
        Get
            Return classFile
        End Get
        Set(ByVal value As String)
            classFile = value
        End Set
    End Property

    Public Overloads Property OriginalQuery() As String Implements IReport.OriginalQuery
        Get
            Return classOriginalQuery
        End Get
        Set(ByVal value As String)
            classOriginalQuery = value
        End Set
    End Property

    Public Overloads Property FileBytes() As Byte() Implements IReport.FileBytes
        Get
            Return classFileBytes
        End Get
        Set(ByVal value As Byte())
            classFileBytes = value
        End Set
    End Property

    Public Overloads Property FilePath() As String Implements IReport.FilePath
        Get
            Return classFilePath
        End Get
        Set(ByVal value As String)
            classFilePath = value
        End Set
    End Property
End Class
