' Exposes a COM-visible object whose calls are passed on to the owning form when that form is a
' frmLocatorOverview; with any other form, or none, they do nothing.
Imports System.Runtime.InteropServices

<ComVisible(True)> _
Public Class mapConnecter

    Public ParentForm As Form = Nothing
    Public ParentLocatorOverviewForm As frmLocatorOverview = Nothing

    Sub New(ByRef ParentForm As Form)
        Me.ParentForm = ParentForm
        ' Exact type match, so a form derived from frmLocatorOverview is not taken.
        If (Not ParentForm Is Nothing) AndAlso ((Me.ParentForm.GetType() Is GetType(frmLocatorOverview))) Then
            Me.ParentLocatorOverviewForm = DirectCast(ParentForm, frmLocatorOverview)

        End If


    End Sub

    ' Functions that can be called from JavaScript

    Public Sub openTicketByAssignmentID(ByVal AssignementID As Integer)
        If Me.ParentLocatorOverviewForm Is Nothing = False Then
            Me.ParentLocatorOverviewForm.openTicketByAssignmentID(AssignementID)

        End If


    End Sub


End Class
