' Queues cancel requests to the LSP queue for an assignment's polygons, reopens the open
' completion windows, and sends the selected lookup rows on. SendCancelsToLSP reads the request
' number and the distinct polygon codes, then writes one CANCEL row for each matching non-email
' LSP setting. RefreshOpenedTickets closes each tracked completions form and opens it again by
' assignment and ticket ID.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports VelviDex

Partial Public Class frmDispatchOverviewScreen
    Inherits Form

#Region "DECLARATIONS"

#End Region

#Region "Form Events"

    Public Delegate Sub ShowNewCompletions()
    Public Delegate Sub UpdateSearchGridCallback(ByVal data As DataTable)

#Region "Search Completion Grid  Events"

#End Region

#Region "Timers"

#End Region

#End Region

#Region "Location Map"

#End Region


#Region "GRID - Ticket Collection"


#End Region

#Region "Grid - My Activity Log"

#End Region

#Region "Routines"

    Public Sub SendCancelsToLSP(ByVal AssignmentID As Long, ByVal PrimaryID As Long)
        Try

            'get request number
            Dim RequestNumber As Long = cnn.SelectScalar("Select RequestNumber from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True, False)

            ' Codes are stored as the Collection's keys, so repeated polygon rows collapse: rows
            ' A, A, B give two codes.
            Dim StationCodes As New Collection
            'get input polygons
            Dim strqry As String = "Select PolygonCode from tbCompletions_AssignmentPolygons where AssignmentID=" & AssignmentID
            Dim dtrI As DBResult = cnnServerConnection.SelectTable(strqry, True, False)
            Dim dtI As DataTable = dtrI.result

            For Each dr As DataRow In dtI.Rows
                ' Contains with a string argument tests the keys, which is why each code is added
                ' with itself as the key.
                If Not StationCodes.Contains(CStr(dr("PolygonCode"))) Then
                    StationCodes.Add(dr("PolygonCode"), CStr(dr("PolygonCode")))
                End If
            Next

            For Each StationCode As String In StationCodes
                ' Single quotes are doubled so a code such as O'B stays inside the SQL literal.
                Dim strqm As String = "Select isEmail,EmailAddress,UtilityID,BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode='" & StationCode.Replace("'", "''") & "'"
                Dim dt As DataTable = cnnServerConnection.SelectTable(strqm, True, False)

                For Each dr As DataRow In dt.Rows
                    'get LSP method from AdminMethods
                    Dim isEmail As Boolean = dr("isEmail")
                    ' Only non-email settings produce a queue row, one per setting, so two such
                    ' settings on one polygon give two CANCEL rows.
                    If Not isEmail Then
                        Dim strq As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & RequestNumber & ", '" & "CANCEL" & "','" & StationCode.Replace("'", "''") & "')"
                        cnn.ExecuteNonQuery(strq)
                    End If
                Next
            Next
            Exit Sub

        Catch ex As Exception
            ' Outside reportError mode the exception is swallowed, and rows inserted before the
            ' failure stay in the queue.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.SendToLSP : System was unable to complete the operation", "ERROR IN frmDispatchOverview.SendToLSP")
            End If
        End Try
    End Sub

    Private Sub RefreshOpenedTickets()
        ' The loop runs backwards because forms are removed during it, and a forward loop would
        ' skip the item after each removal.
        For i As Integer = frmCompletionCollection.Count - 1 To 0 Step -1
            If frmCompletionCollection(i) IsNot Nothing AndAlso frmCompletionCollection(i).Assignment IsNot Nothing Then
                Dim frm As frmCompletions = frmCompletionCollection(i)
                Dim ticketID As String = frm.PrimaryID.Text
                Dim assignmentID As String = frm.Assignment.Fields("AssignmentID")
                ' Both IDs are read before the form is removed and closed, and reopening then uses
                ' those saved values.
                frmCompletionCollection.Remove(frm)
                frm.Close()
                OpenInNewWindow(assignmentID, ticketID)
            End If
        Next
    End Sub

    Private Sub btnSendToLSPLookup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSendToLSPLookup.Click
        For Each row As DataGridViewRow In dgvLookupRequired.SelectedRows
            SendToLSP(row.Cells("AssignmentID").Value, row.Cells("SubNum").Value)
        Next
        ' The form data is refreshed once, after every selected row has been sent.
        RefreshFormData(True, False, False, "Unused")
    End Sub

#End Region

#Region "STRUCTURES"

#End Region

#Region "Email System"
#End Region

#Region "Extensions"

#End Region

#Region "OLD"
#End Region

End Class
