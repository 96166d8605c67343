' Builds and wires up the reporting objects. Each Get function returns either a filled-in instance
' or Nothing, so callers must test every result. Any exception goes to ReportError when the debug
' mode asks for it, and the function then also returns Nothing. GetWebReport fills a report and
' attaches a ParametersNone behaviour. The view builders attach a report, plus a database or
' connection data, to an IReportBehaviour whose Produce does the output.
Imports VelviDex
Public Class Factory

    ''' <summary>
    ''' Returns Nothing for an empty name or for a type outside the four TypeofParam members, and
    ''' the second case also shows an information box on the default desktop. Otherwise it copies
    ''' every argument onto a new Parameter. Value and DisplayValue stay unset until ParameterForm
    ''' fills them.
    ''' </summary>
    Public Shared Function GetParameter(ByVal ID As Integer, ByVal Name As String, ByVal Type As Parameter.TypeofParam, ByVal Prompt As String, ByVal Query As String, ByVal IDColumn As String, ByVal NameColumn As String) As Parameter

        Try
            If Name = "" Then Return Nothing
            ' The Or chain checks the enum's range. A cast integer such as 5 or 0 is still a
            ' TypeofParam, but it matches none of 1 to 4 and is rejected.
            If Not (Type = Parameter.TypeofParam.PDate Or Type = Parameter.TypeofParam.PInteger Or Type = Parameter.TypeofParam.PString Or Type = Parameter.TypeofParam.PDropDown) Then
                MessageBox.Show(Name & ":nothing returned", "caption", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Return Nothing
            End If
            If Not IsNumeric(ID) Then Return Nothing
            If Prompt = "" Then
            End If


            Dim temp As New Parameter
            With temp
                .Query = Query
                .IDColumn = IDColumn
                .NameColumn = NameColumn
                .Prompt = Prompt
                .ID = ID
                .name = Name
                .type = Type
            End With

            Return temp


        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetParameter: System was unable to complete the operation", "ERROR IN GetParameter")
            End If
            Return Nothing
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing when no report is given; otherwise returns a ParametersWinForm tied to that
    ''' report.
    ''' </summary>
    Public Shared Function GetParametersWinForm(ByVal Report As IReport) As ParametersWinForm

        Try
            Dim temp As New ParametersWinForm
            If IsNothing(Report) Then Return Nothing
            temp.Report = Report
            Return temp

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetParametersWinForm: System was unable to complete the operation", "ERROR IN GetParametersWinForm")
            End If
            Return Nothing
        Finally

        End Try
    End Function

    ''' <summary>
    ''' ParametersNone asks for nothing and always reports success.
    ''' </summary>
    Public Shared Function GetParametersNone() As ParametersNone
        GetParametersNone = New ParametersNone
    End Function
    ''' <summary>
    ''' Name and Description must be non-empty. The query is kept both as Query and as
    ''' OriginalQuery, while the subtitle is stored only as OriginalSubTitle.
    ''' </summary>
    Public Shared Function GetWebReport(ByVal Name As String, ByVal Description As String, ByVal Query As String, ByVal QueryName As String, ByVal SubTitle As String, ByVal File As String, ByVal FileBytes As Byte()) As WebReport
        Try
            Dim temp As New WebReport
            If Name = "" Then Return Nothing
            If Description = "" Then Return Nothing

            temp.QueryName = QueryName
            temp.OriginalSubTitle = SubTitle
            temp.Query = Query
            temp.OriginalQuery = Query
            temp.Name = Name
            temp.Description = Description
            temp.File = File
            temp.FileBytes = FileBytes



            ' Every new web report starts with the no-parameter behaviour, which a caller can
            ' replace through ChangeParameterBehaviour.
            temp.ChangeParameterBehaviour(GetParametersNone())
            Return temp

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetWebReport: System was unable to complete the operation", "ERROR IN GetWebReport")
            End If
            Return Nothing
        Finally

        End Try

    End Function
    ''' <summary>
    ''' The connection string, session ID and server root are copied through without checks, and
    ''' only a missing report yields Nothing.
    ''' </summary>
    Public Shared Function GetWebReportView(ByVal ODBCConnectionString As String, ByVal Report As IReport, ByVal SessionID As String, ByVal ServerRootPath As String) As IReportBehaviour

        Try
            Dim temp As New WebReportView

            If IsNothing(Report) Then Return Nothing
            temp.ODBCCconnectionString = ODBCConnectionString
            temp.SessionID = SessionID
            temp.report = Report
            temp.ServerRoot = ServerRootPath
            Return temp
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetWebReportView: System was unable to complete the operation", "ERROR IN GetWebReportView")
            End If
            Return Nothing
        Finally

        End Try
    End Function
    ''' <summary>
    ''' The database is not checked here. A Nothing database only shows up later, when
    ''' CrystalDesktopView.Produce queries it and returns False.
    ''' </summary>
    Public Shared Function GetCrystalDesktopView(ByVal database As VelviDex.IVelviDexDB, ByVal Report As IReport) As IReportBehaviour

        Try
            Dim temp As New CrystalDesktopView
            If IsNothing(Report) Then Return Nothing
            temp.DB = database
            temp.report = Report
            Return temp
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetCrystalDesktopView: System was unable to complete the operation", "ERROR IN GetCrystalDesktopView")
            End If
            Return Nothing
        Finally

        End Try
    End Function
End Class
