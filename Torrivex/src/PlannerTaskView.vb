' Shows one planner task as a coloured tile that can be dragged, edited through dialogs and copied
' into a new private ticket. Each constructor builds a Task from a data row, then fills the labels
' and the instructions indicator. The mouse handlers share the _MouseisDown and _Dragging flags to
' start a single drag, and the tile hands itself over as the drag data through its IDataObject
' members. The copy handlers call GeneratePrivateWAP when the original has no usable WAP, then
' copyassignment, then UpdateWAP, so the original and its copy end up with the same
' SubRequestNumber.
Imports VelviDex


Public Class PlannerTaskView
    Implements IDataObject
    ''' <summary>
    ''' The task behind this tile; the dialogs edit it in place and it is saved after each one.
    ''' </summary>
    Public Task As Task
    ''' <summary>
    ''' Set by any MouseDown on the tile or its labels and cleared by MouseUp or at the end of a
    ''' drag; QueryContinueDrag cancels the drag once it is False.
    ''' </summary>
    Private _MouseisDown As Boolean = False
    Private _Dragging As Boolean = False
    ' The assignment's LocateStatusID. Rows of the Tasks table carry none, so their tiles keep 14 (NOT STARTED).
    Private _LocateStatusID As Integer = 14

    ''' <summary>
    ''' Builds a tile from a row of the Tasks table for the given date; _LocateStatusID stays 14, so
    ''' the tile is pale green.
    ''' </summary>
    Public Sub New(ByVal TaskDataRow As DataRow, ByVal MyDate As DateTime)
        InitializeComponent()
        Try
            Task = New Task(TaskDataRow, MyDate)
            ColourbyStatus()
            lblSubDivision.Text = Task.SubDivision
            lblExcavatorName.Text = Task.ExcavatorName
            ' The instructions label only signals that comments exist; the same test is repeated
            ' after each dialog that can change them.
            If Task.Comments <> String.Empty Then
                lblInstructions.Visible = True
            Else
                lblInstructions.Visible = False
            End If
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a tile from a locate row and colours it by that row's LocateStatusID; if that column
    ''' fails to convert, the error is shown and the labels are left unset.
    ''' </summary>
    Public Sub New(ByVal LocateRow As DataRow)
        InitializeComponent()
        Try
            Task = New Task(LocateRow)
            ' Must be set before ColourbyStatus, which reads it.
            _LocateStatusID = LocateRow("LocateStatusID")
            ColourbyStatus()
            lblSubDivision.Text = Task.SubDivision
            lblExcavatorName.Text = Task.ExcavatorName
            If Task.Comments <> String.Empty Then
                lblInstructions.Visible = True
            Else
                lblInstructions.Visible = False
            End If
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the status to one colour for the tile and both name labels: 18 and 20 give blue, 14
    ''' gives pale green, and every other value, including 16, 17, 22 and 24, gives red.
    ''' </summary>
    Public Sub ColourbyStatus()
        Try
            Dim BackColor As Color
            Select Case _LocateStatusID
                Case 18, 20
                    BackColor = Color.Blue
                Case 16, 17, 22, 24
                    BackColor = Color.Red
                Case 14
                    BackColor = Color.PaleGreen
                Case Else
                    BackColor = Color.Red
            End Select
            Me.BackColor = BackColor
            lblExcavatorName.BackColor = BackColor
            lblSubDivision.BackColor = BackColor
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A double-click on the tile or either label opens the instructions dialog; the task is saved
    ''' whatever the dialog returned.
    ''' </summary>
    Private Sub PlannedTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, lblExcavatorName.DoubleClick, lblSubDivision.DoubleClick
        Try
            Dim MyForm As New Instructions(Task)
            MyForm.ShowDialog()
            If Task.Comments <> String.Empty Then
                lblInstructions.Visible = True
            Else
                lblInstructions.Visible = False
            End If
            Task.Save()
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub

    Private Sub Task_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblExcavatorName.MouseDown, lblSubDivision.MouseDown, lblInstructions.MouseDown
        _MouseisDown = True
    End Sub

    Private Sub Task_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, lblExcavatorName.MouseMove, lblSubDivision.MouseMove, lblInstructions.MouseMove
        ' A move only starts a drag after a MouseDown on the tile, so passing over it with the
        ' button already held does nothing.
        If _MouseisDown AndAlso Not _Dragging Then
            ' DoDragDrop blocks until the drop completes or is cancelled. The flag is cleared only
            ' after it returns, so it stays set for the whole drag. Mono still sends moves here
            ' during the drag, which must not start a second one.
            _Dragging = True
            ' Passes the tile itself as the drag data; drop targets read it back through the
            ' GetData members below.
            DoDragDrop(Me, DragDropEffects.Move)
            _Dragging = False
            _MouseisDown = False
        End If
    End Sub
    Private Sub Task_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, lblExcavatorName.MouseUp, lblSubDivision.MouseUp, lblInstructions.MouseUp
        _MouseisDown = False
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A tile whose parent is named TaskContainer gets the unassigned menu; a tile anywhere
            ' else gets the normal menu.
            If Parent.Name <> "TaskContainer" Then
                RightClickMenu.Show(PointToScreen(e.Location))
            Else
                UnassignedRickClickMenu.Show(PointToScreen(e.Location))
            End If
        End If
    End Sub

    Private Sub Task_QueryContinueDrag(ByVal sender As Object, ByVal e As QueryContinueDragEventArgs) Handles Me.QueryContinueDrag, lblExcavatorName.QueryContinueDrag, lblSubDivision.QueryContinueDrag
        ' MouseUp clears _MouseisDown, so releasing the button during a drag cancels it here.
        If _MouseisDown Then
            Visible = True
        Else
            e.Action = DragAction.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Clones an assignment row into a new private ticket. Fields that must not carry over are
    ''' reset before the insert. Errors are reported when debug mode is 1 and are then passed on
    ''' to the caller.
    ''' </summary>
    Private Sub copyassignment(ByVal AssignmentId As Int64, ByVal WAP As String)

        ' If no row matches AssignmentId, Rows(0) throws and the error follows the reporting path
        ' below.
        Try
            Dim dt As DataTable = cnn.SelectTable("Select * from tbCompletions_Assignments where AssignmentID=" & AssignmentId, True, False)

            ' Only the first row is changed and inserted; the other columns keep the original's
            ' values.
            dt.Rows(0)("AssignmentType") = 2
            dt.Rows(0)("UpdateOf") = ""
            dt.Rows(0)("EntryDate") = Now
            dt.Rows(0)("TransmitDate") = Now
            dt.Rows(0)("AppointmentArea") = 0
            dt.Rows(0)("AppointmentDate") = DBNull.Value
            dt.Rows(0)("CurrentLocatorID") = 0
            dt.Rows(0)("LocateTypeID") = 12
            dt.Rows(0)("LocateStatusID") = 14
            dt.Rows(0)("CallTypeID") = 7
            dt.Rows(0)("RequesterTypeID") = 4
            dt.Rows(0)("SubRequestNumber") = WAP

            ' The insert must run first because the new key is needed for the RequestNumber update
            ' and the polygon row.
            Dim SavedAssignmentID As Int64 = cnn.InsertRowWIthKey(dt.Rows(0), "tbCompletions_Assignments", "AssignmentID")
            ' The copy's RequestNumber becomes its own new AssignmentID.
            cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set RequestNumber = AssignmentID Where AssignmentID = " & SavedAssignmentID)
            cnn.ExecuteNonQuery("Insert Into tbCompletions_AssignmentPolygons (AssignmentID, PolygonCode) Values (" & SavedAssignmentID & ", 'PRIVATE')")

            ' Runs only after the row and its PRIVATE polygon are both stored.
            modUpload.ProcessNewAssignments(SavedAssignmentID)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmPrivateEntry.SaveNewAssignment: System was unable to complete the operation", "ERROR IN frmPrivateEntry.SaveNewAssignment")
            Throw
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Reserves the next number from PrivateWAP and returns it prefixed, e.g. generated id 57 gives
    ''' "PRIV57". Errors are passed on to the caller.
    ''' </summary>
    Private Function GeneratePrivateWAP(ByVal AssignmentID As Long) As String
        ' Uses its own connection because LAST_INSERT_ID is kept per connection, so the insert and
        ' the read must share it.
        Dim dbLocal2 As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Dim Trnx As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        Try

            dbLocal2.Open()
            'creating Transaction object
            'and assigning Connection object 
            'to Connection property
            Trnx = dbLocal2.BeginTransaction()

            ' The adapter only holds the two commands; its select text is never run.
            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter("Select * from PrivateWAP", dbLocal2)

            ' The insert and the read both run inside Trnx, so a failure in either is rolled back
            ' together.
            Dim cmdIDTemp As New MySql.Data.MySqlClient.MySqlCommand("Insert into PrivateWAP values (0," & AssignmentID & ")", dbLocal2, Trnx)
            da.InsertCommand = cmdIDTemp
            da.InsertCommand.ExecuteNonQuery()

            'Assigning CommandText to the Command object
            Dim sql As New MySql.Data.MySqlClient.MySqlCommand("select last_insert_id() from PrivateWAP", dbLocal2, Trnx)
            da.SelectCommand = sql
            Dim localID As Long = 0
            'Executing query after assigning connection
            'and Transaction objects
            localID = da.SelectCommand.ExecuteScalar()

            'Transaction is committing
            Trnx.Commit()

            Return "PRIV" & localID

        Catch ex As Exception
            ' Trnx is still Nothing if Open or BeginTransaction failed, so there is nothing to
            ' roll back then.
            If Trnx IsNot Nothing Then Trnx.Rollback()
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "GeneratePrivateWAP: System was unable to complete the operation", "ERROR IN GeneratePrivateWAP")
            Throw

        Finally
            ' Closes the connection on success and on failure.
            dbLocal2.Close()
        End Try
    End Function


    ''' <summary>
    ''' Writes WAP onto the original assignment so it matches the copy; errors are reported when
    ''' debug mode asks for it and are not passed on, so the copy remains.
    ''' </summary>
    Private Sub UpdateWAP(ByVal AssignmentId As Int64, ByVal WAP As String)
        Dim dbLocal2 As New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            dbLocal2.Open()

            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter("Select * from PrivateWAP", dbLocal2)

            ' WAP is bound as a parameter; AssignmentId is an Int64, so it is joined into the text
            ' as a number.
            Dim cmdIDTemp As New MySql.Data.MySqlClient.MySqlCommand("Update tbCompletions_Assignments set SubRequestNumber=@WAP where AssignmentID=" & AssignmentId, dbLocal2)
            cmdIDTemp.Parameters.AddWithValue("@WAP", WAP)
            da.UpdateCommand = cmdIDTemp
            da.UpdateCommand.ExecuteNonQuery()

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "UpdateWAP: System was unable to complete the operation", "ERROR IN UpdateWAP")

        Finally
            dbLocal2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Every GetData overload returns the tile whatever format is asked for.
    ''' </summary>
    Public Function GetData(ByVal format As String) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function

    Public Function GetData(ByVal format As String, ByVal autoConvert As Boolean) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function

    Public Function GetData(ByVal format As System.Type) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function

    Public Function GetDataPresent(ByVal format As String) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
    End Function

    Public Function GetDataPresent(ByVal format As String, ByVal autoConvert As Boolean) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
    End Function

    Public Function GetDataPresent(ByVal format As System.Type) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
    End Function

    ' Mono's drag start lists the formats, so this must not be Nothing.
    Public Function GetFormats() As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return New String() {"PlannerTaskView"}
    End Function

    ''' <summary>
    ''' Gives the same single format whatever autoConvert is.
    ''' </summary>
    Public Function GetFormats(ByVal autoConvert As Boolean) As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return GetFormats()
    End Function

    Public Sub SetData(ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData
    End Sub

    Public Sub SetData(ByVal format As String, ByVal autoConvert As Boolean, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData
    End Sub

    Public Sub SetData(ByVal format As String, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData
    End Sub

    Public Sub SetData(ByVal format As System.Type, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData
    End Sub

    ''' <summary>
    ''' Copies the selected private ticket into a new private ticket and links both through one WAP
    ''' value.
    ''' </summary>
    Private Sub CopyTicketToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyTicketToolStripMenuItem.Click
        Try
            ' Only tickets with a RequestNumber of 1000000 or less count as private;
            ' copyassignment gives each copy its AssignmentID as RequestNumber.
            If Task.RequestNumber > 1000000 Then
                MsgBox(" You must chose a Private ticket before you " & vbCrLf & _
                       "can duplicate it.  Please select the desired ticket  " & vbCrLf & _
                       "and try again.", vbExclamation, "NO PRIVATE TICKET SELECTED")
                Exit Sub
            End If
            Dim AssignmentId As Int64 = Task.AssignmentID
            Dim SqlString As String
            Dim frm As PlannerView
            Dim SubRequestNumber As String = String.Empty

            SqlString = "Select SubRequestNumber from tbCompletions_Assignments where AssignmentID=" & AssignmentId
            Try
                SubRequestNumber = cnn.SelectScalar(SqlString, True, False)
            Catch ex As Exception
                ' A failed read becomes "0", which is numeric, so a new WAP is generated below.
                SubRequestNumber = 0
            End Try


            ' A numeric or blank value gets a fresh number, e.g. "" or "0" becomes "PRIV57"; a
            ' value such as "PRIV57" is kept, so later copies share it.
            If IsNumeric(SubRequestNumber) Or Trim(SubRequestNumber) = String.Empty Then
                SubRequestNumber = GeneratePrivateWAP(AssignmentId)
            End If

            ' copyassignment passes its errors on, so a failed copy skips UpdateWAP and the
            ' refresh and is shown below.
            copyassignment(AssignmentId, SubRequestNumber)
            UpdateWAP(AssignmentId, SubRequestNumber)
            frm = ParentForm
            ' Reloads the unassigned list after the new assignment has been processed.
            UnassignedTasks.RefreshTasks()
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ticket by AssignmentID and PrimaryID through the parent PlannerView's overview
    ''' screen.
    ''' </summary>
    Private Sub ViewTicketToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTicketToolStripMenuItem.Click
        ' ParentForm must be a PlannerView for this assignment to succeed.
        Dim OldForm As PlannerView = ParentForm
        OldForm.OverViewScreen.OpenTicket(CStr(Task.AssignmentID), CStr(Task.PrimaryID), True)
    End Sub

    Private Sub EditInstructionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditInstructionsToolStripMenuItem.Click
        Try
            Dim MyForm As New Instructions(Task)
            MyForm.ShowDialog()
            ' Same handling as the double-click: update the indicator from the edited comments,
            ' then save.
            If Task.Comments <> String.Empty Then
                lblInstructions.Visible = True
            Else
                lblInstructions.Visible = False
            End If
            Task.Save()
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the task after the times dialog closes, whatever it returned; unlike the other
    ''' dialogs, errors here are not caught.
    ''' </summary>
    Private Sub EditTimesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTimesToolStripMenuItem.Click
        Dim MyForm As New EditTaskTimes(Task)
        MyForm.ShowDialog()
        Task.Save()
    End Sub

    ''' <summary>
    ''' Opens the ticket in the same way as the View Ticket menu item.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim OldForm As PlannerView = ParentForm
        OldForm.OverViewScreen.OpenTicket(CStr(Task.AssignmentID), CStr(Task.PrimaryID), True)
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Copy Ticket handler.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Try
            If Task.RequestNumber > 1000000 Then
                MsgBox(" You must chose a Private ticket before you " & vbCrLf & _
                       "can duplicate it.  Please select the desired ticket  " & vbCrLf & _
                       "and try again.", vbExclamation, "NO PRIVATE TICKET SELECTED")
                Exit Sub
            End If
            Dim AssignmentId As Int64 = Task.AssignmentID
            Dim SqlString As String
            Dim frm As PlannerView
            Dim SubRequestNumber As String = String.Empty

            SqlString = "Select SubRequestNumber from tbCompletions_Assignments where AssignmentID=" & AssignmentId
            Try
                SubRequestNumber = cnn.SelectScalar(SqlString, True, False)
            Catch ex As Exception
                SubRequestNumber = 0
            End Try


            ' Unlike the Copy Ticket handler, this blank test compares the value without trimming
            ' it.
            If IsNumeric(SubRequestNumber) Or SubRequestNumber = String.Empty Then
                SubRequestNumber = GeneratePrivateWAP(AssignmentId)
            End If

            copyassignment(AssignmentId, SubRequestNumber)
            UpdateWAP(AssignmentId, SubRequestNumber)
            frm = ParentForm
            UnassignedTasks.RefreshTasks()
        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub
End Class
