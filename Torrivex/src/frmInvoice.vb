' Renders an invoice report from a table supplied by the caller, saves it as a PDF in the
' assignment's folder under Documents, uploads that file to the server, and then shows the report.
' Callers set Results and AssignmentID before the form loads. If Results is Nothing, nothing is
' rendered, exported or uploaded. The report document is held in a field so FormClosed can detach
' it from the viewer and release it.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Public Class frmInvoice
    Public Results As DataTable
    ''' <summary>
    ''' Names the folder and the PDF file, and is written into the database row.
    ''' </summary>
    Public AssignmentID As Long
    Private rptDocument As ReportDocument

    Private Sub frmInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If IsNothing(Results) = False Then

            Me.CrystalReportViewer1.Visible = True

            rptDocument = New ReportDocument

            rptDocument.Load(Application.StartupPath & "\Reports\Invoice.rpt")
            rptDocument.SetDataSource(Results)

            Dim docFileName As String = String.Empty
            ' For example, AssignmentID 57 gives Documents\57\Invoice_57.pdf under the startup
            ' folder.
            docFileName = "Invoice_" & AssignmentID & ".pdf"

            ' The folder is created first because ExportToDisk writes into it.
            If IO.Directory.Exists(Application.StartupPath & "\Documents\" & AssignmentID) = False Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & AssignmentID)
            End If

            rptDocument.ExportToDisk(ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & AssignmentID & "\" & docFileName)
            ' The result is not checked, so the report still displays when the upload fails.
            Call AddSupplementalDocumentToSever(docFileName, Application.StartupPath & "\Documents\" & AssignmentID & "\" & docFileName, "Invoice by " & UserName)

            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            ' The later assignment wins, so the group tree ends up hidden while the toolbar stays
            ' shown.
            Me.CrystalReportViewer1.DisplayGroupTree = False


            Me.CrystalReportViewer1.ReportSource = rptDocument
        End If


    End Sub

    Private Sub frmInvoice_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The viewer is cleared before the document is closed and disposed, so it no longer points
        ' at a released report.
        Me.CrystalReportViewer1.ReportSource = Nothing
        If rptDocument IsNot Nothing Then
            rptDocument.Close()
            rptDocument.Dispose()
            rptDocument = Nothing
        End If
    End Sub

    Private Function AddSupplementalDocumentToSever(ByVal docFileName As String, ByVal docFullPath As String, ByVal Description As String) As Boolean
        Try

            Dim objFile As New DBFile
            ' Backslashes and single quotes are doubled so the text stays a valid string literal,
            ' for example O'Neil becomes O''Neil; ?ID and ?File are left in the text for
            ' StoreFile, and CreationDate, DocumentTypeID and RequestNumber are fixed values.
            Dim strSql As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description, FileName,DocumentTypeID,RequestNumber,bFieldAdded,`File`) Values(?ID," & AssignmentID & ", NULL, '" & Replace(Replace(Description, "\", "\\"), "'", "''") & "','" & Replace(Replace(docFileName, "\", "\\"), "'", "''") & "',4, 0,False,?File)"

            ' A False result is turned into an exception, so it reaches the same catch block and
            ' the method returns False.
            If Not objFile.StoreFile(docFullPath, strSql, "tbCompletions_Documents") Then Throw New Exception("The document could not be stored on the central server.")

            Me.Cursor = Cursors.Default

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "AddSupplementalDocumentToSever: System was unable to complete the operation", "ERROR IN AddSupplementalDocumentToSever")
            End If
            Return False
        Finally
        End Try
    End Function
End Class
