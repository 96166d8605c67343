Imports VelviDex.CodeConstructionTools
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

Public Class frmPrint
#Region "Methods"
    '*********************************************
    'Purpose:           Executes when there is a Dot Matrix Print Job
    'Module Level Variables Used: 
    'Functions called:   
    '       VelviDex.GetDebugMode()
    '       VelviDex.ReportError(e, "Print: System was unable to complete the operation", "ERROR IN Print")
    'Inputs: Report Definition File , Report Data 
    '*********************************************
    Public Sub Print(ByVal Report As String, ByVal PrintData As DataTable)

        Dim dotmatrix As ReportDocument = Nothing
        Try

            ' A Nothing table prints nothing and raises no error.
            If Not IsNothing(PrintData) Then
                DotMatrixViewer.Visible = True  'Set Viewer to Visible
                dotmatrix = New ReportDocument             'Create Instance of the Dot Matrix Report Document class
                ' Report is the path to the layout file. A path that cannot be loaded throws, and
                ' the Catch below handles it.
                dotmatrix.Load(Report)                          'Load the Report Definition
                dotmatrix.SetDataSource(PrintData)                 'Set the data to print
                DotMatrixViewer.DisplayToolbar = True
                Dim previous As ReportDocument = TryCast(DotMatrixViewer.ReportSource, ReportDocument)
                DotMatrixViewer.ReportSource = dotmatrix                            'Show the Report
                If previous IsNot Nothing AndAlso previous IsNot dotmatrix Then
                    previous.Close()
                    previous.Dispose()
                End If
                ' The source must be assigned before printing, so keep the order load, set data,
                ' assign, print.
                DotMatrixViewer.PrintReport()
            End If

        Catch e As Exception
            ' Errors never reach the caller. They are reported only when GetDebugMode returns 1.
            If dotmatrix IsNot Nothing AndAlso dotmatrix IsNot DotMatrixViewer.ReportSource Then
                dotmatrix.Close()
                dotmatrix.Dispose()
            End If
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(e, "Print: System was unable to complete the operation", "ERROR IN Print")
        Finally
        End Try

    End Sub
#End Region
End Class
