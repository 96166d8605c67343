''' <summary>
''' Shows open assignments from the server as tiles in a shared TaskContainer, grouped under a label
''' with each current locator's first name. RefreshTasks clears and rebuilds the whole list; while
''' it runs, the shared isRefreshing flag stops control removals from raising AssignedTask, so that
''' event fires only for removals outside a refresh. Dropping a tile onto the container deletes its
''' task, unassigns it unless IsOtherTasks holds, and then refreshes. Every member that touches the
''' container is Shared.
''' </summary>
Public Class UnassignedTasks
    ''' <summary>
    ''' True only inside RefreshTasks; reset in its Finally block so a failed load does not leave
    ''' the event suppressed.
    ''' </summary>
    Private Shared isRefreshing As Boolean = False
    Public Shared Event AssignedTask()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Public Shared Sub RefreshTasks()
        Try
            isRefreshing = True
            TaskContainer.SuspendLayout()
            ' Disposing removes each control from the container, raising ControlRemoved; going
            ' backwards keeps the remaining indices valid.
            For c As Integer = TaskContainer.Controls.Count - 1 To 0 Step -1
                TaskContainer.Controls(c).Dispose()
            Next
            TaskContainer.Controls.Clear()
            Dim SQL As String = "SELECT tbCompletions_Assignments.AssignmentID,  tbCompletions_Primary.PrimaryID,  tbCompletions_Assignments.RequestNumber, tbCompletions_Assignments.LocateSubDivision,  tbCompletions_Assignments.CurrentLocatorID, tbCompletions_Assignments.LocateStatusID, tbAdmin_Excavators.ExcavatorName, tbLogin_Users.FirstName  FROM (((((tbAdmin_CallType INNER JOIN ((tbAdmin_RegionList INNER JOIN tbCompletions_Assignments ON tbAdmin_RegionList.RegionID = tbCompletions_Assignments.RegionID) INNER JOIN tbLogin_Users ON tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID) ON tbAdmin_CallType.CallTypeID = tbCompletions_Assignments.CallTypeID) INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID) INNER JOIN tbAdmin_LocateType ON tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID) INNER JOIN tbAdmin_LocateStatus ON tbCompletions_Assignments.LocateStatusID = tbAdmin_LocateStatus.LocateStatusID) LEFT JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID where(tbCompletions_Primary.Archived = False And (CurrentLocatorID <> 12) And (CompletingLocatorID Is null Or CompletingLocatorID <> 11)) and DateCompleted is null Order by CurrentLocatorID,EntryDate Asc"

            Dim tickets As VelviDex.DBResult = cnnServerConnection.SelectTable(SQL, True, False)
            ' -1 forces a header before the first row. Rows arrive ordered by CurrentLocatorID, so
            ' locators 3, 3, 5 give label, tile, tile, label, tile.
            Dim currentLocatorID As Integer = -1
            ' A failed query leaves the container empty.
            If tickets.success Then
                For Each dr As DataRow In tickets.result.Rows
                    If currentLocatorID <> dr.Item("CurrentLocatorID") Then
                        Dim lbl As New Label
                        lbl.Width = 140
                        lbl.TextAlign = ContentAlignment.MiddleCenter
                        lbl.Text = dr.Item("FirstName")
                        TaskContainer.Controls.Add(lbl)

                        currentLocatorID = dr.Item("CurrentLocatorID")
                    End If
                    Dim tile As New PlannerTaskView(dr)
                    TaskContainer.Controls.Add(tile)
                Next
            End If
        Catch ex As Exception
            VelviDex.VelviDexError.DisplayError(ex)
        Finally
            isRefreshing = False
            TaskContainer.ResumeLayout()
        End Try

    End Sub

    Private Shared Sub TaskContainer_ControlRemoved(sender As Object, e As ControlEventArgs) Handles TaskContainer.ControlRemoved
        If Not isRefreshing Then
            RaiseEvent AssignedTask()
        End If
    End Sub

    Private Shared Sub TaskContainer_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TaskContainer.DragDrop

        Try
            Dim pvw As PlannerTaskView = CType(e.Data.GetData("nothing here"), PlannerTaskView)
            pvw.Task.Delete()
            If Not pvw.Task.IsOtherTasks() Then
                pvw.Task.UnassignMe()
            End If
            ' The tile added back here is disposed by the following RefreshTasks, which rebuilds
            ' the list from the server.
            TaskContainer.Controls.Add(pvw)
            pvw = Nothing

            RefreshTasks()
        Catch ex As Exception
            VelviDex.VelviDexError.DisplayError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Offers a move for any drag, whatever its data.
    ''' </summary>
    Private Shared Sub TaskContainer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TaskContainer.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub


End Class
