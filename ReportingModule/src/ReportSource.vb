Imports VelviDex
''' <summary>
''' Collection factory
''' </summary>
Public Class ReportSource
    Implements IReportSource
    Private _db As IVelviDexDB
    Private Reports As Collection
    Public Sub New(ByVal db As IVelviDexDB)
        _db = db
    End Sub

    ''' <summary>
    ''' called DB to get all Reports under provided category and accesslevel
    ''' </summary>
    Public Function GetReports(ByVal Category As Integer, ByVal AccessLevel As Integer) As Boolean
        Dim TempTable As DataTable
        Dim row As DataRow
        Dim SQL As String
        Try

            SQL = "Select tbReports.ReportID,Name,Description,Query,QueryName,SubTitle,File,FileBytes, AccessLevel,CategoryID from tbReports inner join tbReport_Categories on tbReports.ReportID = tbReport_Categories.ReportID where(AccessLevel =" & AccessLevel & " And CategoryID =" & Category & ")"
            TempTable = _db.SelectTable(SQL, True, False)
            For Each row In TempTable.Rows
                If row("SubTitle").GetType.ToString = "System.DBNull" Then
                    With Reports

                        .Add(Factory.GetWebReport(row("Name"), row("Description"), row("Query"), row("QueryName"), "", row("File"), row("FileBytes")), row("Name"))

                    End With
                Else
                    With Reports

                        .Add(Factory.GetWebReport(row("Name"), row("Description"), row("Query"), row("QueryName"), row("SubTitle"), row("File"), row("FileBytes")), row("Name"))

                    End With
                End If

            Next

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetReports: System was unable to complete the operation", "ERROR IN GetReports")
            End If
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' called DB to populate Reports
    ''' </summary>
    Public Function GetList(ByVal Category As Integer, ByVal AccessLevel As Integer) As Collection Implements IReportSource.GetList
        Dim TempTable As DataTable
        Dim row As DataRow
        Dim SQL As String
        Dim TempReport As WebReport
        Try            


            SQL = "SELECT tbReports.Description,tbReport_AssociatedParameters.ParameterID," _
                  & " tbReport_Parameters.Type,tbReport_Parameters.Prompt, tbReport_Parameters.Name as ParamName," _
                  & " tbReports.Name as Name,tbReports.File as File,tbReport_Parameters.Query, IDColumn, NameColumn" _
                  & " FROM tbReport_Parameters inner join (tbReport_Categories INNER JOIN (tbReport_AssociatedParameters" _
                  & " INNER JOIN tbReports ON tbReport_AssociatedParameters.ReportID = tbReports.ReportID) on" _
                  & " tbReports.ReportID = tbReport_Categories.ReportID) ON tbReport_Parameters.ParameterID =" _
                  & " tbReport_AssociatedParameters.ParameterID where(AccessLevel =" & AccessLevel & " And CategoryID = " & Category & ")"


            Reports = New Collection
            GetReports(Category, AccessLevel)

            TempTable = _db.SelectTable(SQL, True, False)
            For Each row In TempTable.Rows
                TempReport = CType(Reports(row("Name")), WebReport)
                With TempReport


                    If IsDBNull(row("Query")) = False Then
                        .Parameters.Add(Factory.GetParameter(row("ParameterID"), row("ParamName"), row("Type"), row("Prompt"), row("Query"), row("IDColumn"), row("NameColumn")), row("ParameterID"))
                    Else
                        .Parameters.Add(Factory.GetParameter(row("ParameterID"), row("ParamName"), row("Type"), row("Prompt"), "", "", ""), row("ParameterID"))
                        'using ecmpty string instead of nothing as it is an intrinsic field

                    End If


                End With

            Next


            Return Reports
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetList: System was unable to complete the operation", "ERROR IN GetList")
            End If
            Return Nothing
        Finally
        End Try
    End Function

End Class
