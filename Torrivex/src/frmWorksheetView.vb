' Runs when loaded with a results table: it fills the Worksheet Crystal report from the table and
' exports it as a PDF into a folder for the assignment under the application directory. It then
' stores that PDF as a document row on the central server and shows the report in the viewer.
' Results and AssignmentID must be set before the form loads. If Results is Nothing, no report is
' made and nothing is saved.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows

Public Class frmWorksheetView

    Public Results As DataTable
    Public AssignmentID As Long

    Private Sub frmWorksheet_Load(sender As Object, e As EventArgs) Handles Me.Load
        'We can now pass results to the worksheet for final processing.  
        'Any changes to undesired features (ones set to appear or not to appear
        'based on app or user switches) will be corrected at this Runtime.  
        If Not IsNothing(Results) Then

            CrystalReportViewer1.Visible = True
            Dim rpt As New ReportDocument

            rpt.Load(Application.StartupPath & "\Reports\Worksheet.rpt")
            rpt.SetDataSource(Results)

            Dim fileName As String = String.Empty
            ' For example, AssignmentID 1234 gives Worksheet_1234.pdf inside Documents\1234.
            fileName = "Worksheet_" & AssignmentID & ".pdf"

            ' ExportToDisk writes into this folder, so the folder has to exist first.
            If Not IO.Directory.Exists(Application.StartupPath & "\Documents\" & AssignmentID) Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & AssignmentID)
            End If

            rpt.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & AssignmentID & "\" & fileName)

            'This updates the Central Server with Supplemental Document you just created 
            AddSupplementalDocumentToSever(fileName, Application.StartupPath & "\Documents\" & AssignmentID & "\" & fileName, "Invoice by " & UserName)

            CrystalReportViewer1.DisplayGroupTree = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.DisplayGroupTree = False
            ' The viewer shows the same report object that was just exported to disk.
            CrystalReportViewer1.ReportSource = rpt

        End If


    End Sub


    ''' <summary>
    ''' Returns True only if StoreFile succeeds. Any failure is caught, reported only in reportError
    ''' debug mode, and turned into False, so the load continues either way.
    ''' </summary>
    Private Function AddSupplementalDocumentToSever(ByVal docFileName As String, ByVal docFullPath As String, ByVal Description As String) As Boolean
        Dim SQL As String

        Try
            Dim db As New VelviDex.DBFile
            ' The ?ID and ?File markers are left for StoreFile to fill in. Backslashes and single
            ' quotes in the text values are doubled, so O'Neil is sent as O''Neil.
            SQL = "Insert into tbCompletions_Documents" & _
            " (DocumentID,AssignmentID,CreationDate,Description, FileName,DocumentTypeID,RequestNumber,bFieldAdded,`File`)" & _
            " Values(?ID," & AssignmentID & ", NULL, '" & Replace(Replace(Description, "\", "\\"), "'", "''") & "','" & Replace(Replace(docFileName, "\", "\\"), "'", "''") & "',4, 0,False,?File)"
            ' A False result from StoreFile becomes an exception, so it takes the same reporting
            ' path as other errors.
            If Not db.StoreFile(docFullPath, SQL, "tbCompletions_Documents") Then Throw New Exception("The worksheet could not be stored on the central server.")
            Me.Cursor = Cursors.Default

            Return True
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then VelviDex.CodeConstructionTools.ReportError(ex, "AddSupplementalDocumentToSever: System was unable to complete the operation", "ERROR IN AddSupplementalDocumentToSever")
            Return False
        Finally
        End Try


    End Function

End Class
