''' <summary>
''' Shows one view per task linked to the assignments in tbCompletions_Assignments. On load it
''' gathers every AssignmentID into an "in" filter and reads the matching Tasks rows from the local
''' time database. It wraps each row in a LocatorTaskView stamped with the current time and places
''' them all in TaskContainer.
''' </summary>
Public Class Tasks
    ''' <summary>
    ''' Holds the LocatorTaskView controls built by LoadTasks, in row order, until they are added to
    ''' TaskContainer.
    ''' </summary>
    Public TasksArray As New ArrayList

    Private Sub LoadTasks()
        Try
            Dim dt As DataTable
            Dim incidentIDs As String
            dt = cnn.SelectTable("Select AssignmentID from tbCompletions_Assignments", True, False)
            incidentIDs = String.Empty

            For Each dr As DataRow In dt.Rows
                incidentIDs = incidentIDs & dr.Item("AssignmentID") & ","
            Next

            ' Drops the trailing comma: IDs 3 and 7 build "3,7," and become "AssignmentID in
            ' (3,7)". With no rows the string is empty and the task list is left empty.
            If incidentIDs = String.Empty Then
                TaskContainer.Controls.Clear()
                Exit Sub
            End If
            incidentIDs = "AssignmentID in (" & incidentIDs.Substring(0, incidentIDs.Length - 1) & ")"

            Dim dtTasks As DataTable

            dtTasks = Databases.LocalTimeDB.SelectTable("Tasks", incidentIDs)
            For Each drTask As DataRow In dtTasks.Rows
                Dim mTask As New LocatorTaskView(drTask, Now)
                TasksArray.Add(mTask)
            Next

            ' Suspending layout lets the clear and all adds relayout once, at ResumeLayout.
            TaskContainer.SuspendLayout()
            TaskContainer.Controls.Clear()
            For Each mTask As LocatorTaskView In TasksArray
                TaskContainer.Controls.Add(mTask)
            Next
            TaskContainer.ResumeLayout()
        Catch ex As Exception
            ' Any query or control failure is reported here, so the load never throws to the
            ' caller.
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private Sub Tasks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadTasks()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hiding rather than closing keeps this form and its task views alive for reuse.
        Me.Hide()
    End Sub
End Class
