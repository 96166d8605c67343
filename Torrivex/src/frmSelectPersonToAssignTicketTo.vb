Imports VelviDex
Imports VelviDex.CodeConstructionTools

''' <summary>
''' Dialog that records who the selected tickets go to. Every exit path hides the form instead of
''' closing it, so the caller reads SelectedUserID, SelectedUserCategory, SelectedUserName and
''' bCancelled from the still-live instance afterwards.
''' </summary>
Public Class frmSelectPersonToAssignTicketTo


    'Input: This value should be set prior to calling the form, if a specific user has already been selected or determined

    'Outputs: None of these are required for the form to run, but may be
    '       used by the calling procedure.  If they are needed, 
    '       reference these properties of the form after closing

    Public SelectedUserID As Int32
    Public SelectedUserCategory As Int32   'The user category of the person being assigned to
    Public SelectedUserName As String
    Public bCancelled As Boolean = False


    ''' <summary>
    ''' Used only for the single-row autodispatch preview, both to look up the area and to determine
    ''' the user.
    ''' </summary>
    Public NNX As String = ""    'Sometimes, the called procedure will pass NNX to form in order that the correct user can be autodetected.
    'Multiple ticket assignment can be done by specifying ReportIDs as inputs as well
    Public AssignmentID As Int64 = 0
    ''' <summary>
    ''' Passed to DetermineAutoDispatchUser together with AssignmentID and NNX.
    ''' </summary>
    Public PrimaryID As Int64 = 0   'The primary ID that is being assigned ticket or report


    ''' <summary>
    ''' When True, the autodispatch preview shows "Multiple Tickets Selected" and no lookup is done.
    ''' </summary>
    Public MultipleRows As Boolean = False  'If multiple rows are passed in, this is True

    Private Sub frmSelectPersonToAssignTicketTo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ConfigureForCurrentUserType()
        Catch ex As Exception
            ' Outside debug mode a setup failure is swallowed, and the form opens with whatever
            ' was populated before the exception.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmSelectPersonToAssignTicketTo_Load : System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicketTo_Load")
            End If
        Finally
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Only this button sets bCancelled. Accept, autodispatch and LSP leave it as it was.
        bCancelled = True
        Me.Close()
    End Sub

    Private Sub DisableUnusedChoices()
        'In some cases, certain choices should not be allowed
        Dim strSQL As String
        Dim iTotal As Integer

        'First, we must determine if there are any leadhands.  If not, that choice need not appear.
        strSQL = " SELECT Count(UserCategoryID) FROM tbLogin_Users where UserCategoryID = 2 and Archived = 0"
        ' The result is compared with 0, so a count of zero hides both the leadhand radio button
        ' and its combo box.
        iTotal = cnnServerConnection.SelectScalar(strSQL, True, False)
        If iTotal = 0 Then
            rbSelectLeadhand.Visible = False
            cbLeadHands.Visible = False
        End If
    End Sub

    Private Function ConfigureForCurrentUserType() As Boolean
        'Based on the user that is currently logged in, we will immediately determine what they can assign a 
        'ticket to, and only allow choices that are available
        '
        'Returns: False if failed

        'Variables
        Dim strSQL As String
        Dim dt As DataTable
        Dim result As DBResult


        Try
            'In some cases, certain choices should not be allowed
            DisableUnusedChoices()

            'First, determine if autodispatch is enabled.  If not, we must hide the groupbox and shorten the form
            If Settings.ContainsKey(guSetting.AutoDispatchEnabled) AndAlso Settings(guSetting.AutoDispatchEnabled) = 1 Then
                'Autodispatch is enabled. We need to know who it will be assigned to if we push this button
                '   To autodispatch a ticket or report, we must know the NNX, the UniqueEntry (ReportID or TicketNo+CallNo)
                'If single row, we look up the NNX and display it.  Otherwise, we say "MultipleLocations
                If Not MultipleRows Then
                    ' With a single row and AssignmentID still 0, both autodispatch labels keep
                    ' their designer text.
                    If Not AssignmentID = 0 Then
                        'We have the information we need to calculate the autodispatch user
                        strSQL = "Select AreaNameShort from DispatchNNX Join DispatchAreas Using(AreaID) Where NNX = '" & Replace(Replace(NNX, "\", "\\"), "'", "''") & "'"
                        Dim strArea As String = cnn.SelectScalar(strSQL, True, False)
                        lblAutoDispatchArea.Text = strArea
                        Dim iAutoDispatchUser As Long
                        iAutoDispatchUser = DetermineAutoDispatchUser(AssignmentID, PrimaryID, NNX)

                        If iAutoDispatchUser = 0 Then
                            lblAutoDispatchName.Text = "No user assigned"
                            'We need to know who the user is
                        Else
                            ' The doubled quotes in VB send "," to the server, so this label reads
                            ' Last,First with no space. That differs from the "Last, First
                            ' EmployeeID" text used in the combo boxes.
                            Dim sLoc As String = cnn.SelectScalar("Select CONCAT(LastName, "","" , FirstName) From tbLogin_Users Where UserID = " & iAutoDispatchUser, True, False)
                            lblAutoDispatchName.Text = sLoc
                        End If
                    End If
                Else
                    lblAutoDispatchArea.Text = "Multiple Tickets Selected"
                    lblAutoDispatchName.Text = "Multiple Tickets Selected"
                End If
            Else
                gbAutoDispatch.Visible = False
                ' Each hidden group box takes its own height off the form, so the form shrinks
                ' once for each hidden section. Running this setup twice would shrink it again.
                Me.Height = Me.Height - gbAutoDispatch.Height
            End If

            'Next do not show the LSP button if it's not enabled
            If Settings.ContainsKey(guSetting.LSMEnabled) AndAlso Settings(guSetting.LSMEnabled) = 1 And UserCategoryID <> guUserCategory.Locator Then
                If Settings.ContainsKey(guSetting.ImmediateAttentionEnabled) AndAlso Settings(guSetting.ImmediateAttentionEnabled) = 1 Then
                    'It is enabled
                    gbToLSP.Visible = False
                    Me.Height = Me.Height - gbToLSP.Height
                End If
            Else
                gbToLSP.Visible = False
                Me.Height = Me.Height - gbToLSP.Height
            End If


            ' Hidden first so that only the Administrator, Dispatcher and Supervisor case shows
            ' it. gbLeadHand is not hidden here.
            gbDispatch.Visible = False
            'Now, start checking from specific cases to generic
            Select Case UserCategoryID
                Case guUserCategory.Administrator, guUserCategory.Dispatcher, guUserCategory.Supervisor
                    'Only if these users appear are we really here.

                    'SUPERVISOR or DISPATCHER:
                    '   LOCATORS
                    '   TEAMMEMBERS?  Maybe
                    '   Myself
                    gbDispatch.Visible = True
                    ' Matches the designer default, where rbSelectYourself starts checked.
                    ' CheckedChanged does not fire for that initial state, so the ID has to be set
                    ' here.
                    Me.SelectedUserID = UserID
                    'Add all the locators to the combo box
                    strSQL = " SELECT UserID, EmployeeID, LastName, FirstName from tbLogin_Users where UserCategoryID = " & guUserCategory.Locator & " and Archived=0 and UserID <> 0 order by LastName"
                    result = cnnServerConnection.SelectTable(strSQL, True, False)
                    dt = result.result
                    For Each drRow As DataRow In dt.Rows
                        'Create a dynamic class
                        Dim tmpItem As New ComboItem
                        tmpItem.ID = drRow.Item("UserID")
                        tmpItem.name = drRow.Item("LastName") & ", " & drRow.Item("FirstName") & " " & drRow.Item("EmployeeID")
                        Me.cbLocators.Items.Add(tmpItem)
                    Next

                    'Add all the leadhands to the combo box
                    strSQL = " SELECT UserID, EmployeeID, LastName, FirstName from tbLogin_Users where UserCategoryID = " & guUserCategory.Leadhand & " and Archived=0 order by LastName"
                    ' Passes the first query's success flag as the second argument, where the
                    ' first call passed True.
                    result = cnnServerConnection.SelectTable(strSQL, result.success, False)
                    dt = result.result
                    For Each drRow As DataRow In dt.Rows
                        'Create a dynamic class
                        Dim tmpItem As New ComboItem
                        tmpItem.ID = drRow.Item("UserID")
                        tmpItem.name = drRow.Item("LastName") & ", " & drRow.Item("FirstName") & " " & drRow.Item("EmployeeID")
                        Me.cbLeadHands.Items.Add(tmpItem)
                    Next
                    'Disable all of these comboboxes unless a user selects that radio button
                    cbLocators.Enabled = False
                    cbLeadHands.Enabled = False

                Case guUserCategory.Leadhand
                    'Leadhand user can select locators, or his teammates who are locators
                    'LEADHAND
                    '   LOCATORS
                    '   TEAMMEMBERS (that are locators)
                    '   Myself
                    gbLeadHand.Visible = True


                    'Populate the locator comboboxes
                    strSQL = " SELECT UserID, EmployeeID, LastName, FirstName from tbLogin_Users where UserCategoryID = " & guUserCategory.Locator & " and Archived=0 order by LastName"
                    result = cnnServerConnection.SelectTable(strSQL, True, False)
                    dt = result.result
                    For Each drRow As DataRow In dt.Rows
                        'Create a dynamic class
                        Dim tmpItem As New ComboItem
                        tmpItem.ID = drRow.Item("UserID")
                        tmpItem.name = drRow.Item("LastName") & ", " & drRow.Item("FirstName") & " " & drRow.Item("EmployeeID")
                        Me.cbLocators1.Items.Add(tmpItem)
                    Next

                    'Now, populate the team members combobox
                    strSQL = " SELECT UserID, EmployeeID, LastName, FirstName from tbLogin_Users Where Supervisor = " & UserID & " and UserCategoryID = " & guUserCategory.Locator & " and Archived=0 order by FirstName"
                    result = cnnServerConnection.SelectTable(strSQL, result.success, False)
                    dt = result.result
                    For Each drRow As DataRow In dt.Rows
                        'Create a dynamic class
                        Dim tmpItem As New ComboItem
                        tmpItem.ID = drRow.Item("UserID")
                        tmpItem.name = drRow.Item("LastName") & ", " & drRow.Item("FirstName") & " " & drRow.Item("EmployeeID")
                        Me.cbTeamMembers.Items.Add(tmpItem)
                    Next
                    'Set initial state of leadhand:
                    rbLeadHand_TeamMember.Checked = True
                    cbTeamMembers.Enabled = True
                    cbLocators1.Enabled = False
            End Select
            Return (True)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmSelectPersonToAssignTicketTo.ConfigureForCurrentUserType: System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicketTo.ConfigureForCurrentUserType")
            End If
            Return (False)
        Finally
        End Try
    End Function

    Private Sub rbSelectYourself_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbSelectYourself.CheckedChanged
        'Disable the locator combobox
        SelectedUserID = UserID
        cbLocators.Enabled = False
    End Sub

    Private Sub rbSelectLocator_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbSelectLocator.CheckedChanged
        'Enable the locator combobox
        cbLocators.Enabled = True
        cbLeadHands.Enabled = False
        cbLocators.Focus()
    End Sub

    Private Sub rbSelectLeadhand_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbSelectLeadhand.CheckedChanged
        'Enable the leadhand combobox
        cbLocators.Enabled = False
        cbLeadHands.Enabled = True
        cbLeadHands.Focus()
    End Sub

    ''' <summary>
    ''' Only the locator combo is disabled here. The leadhand combo keeps whatever state it had.
    ''' </summary>
    Private Sub rbNoone_CheckedChanged(sender As Object, e As EventArgs) Handles rbNoone.CheckedChanged
        cbLocators.Enabled = False
    End Sub


    Private Sub rbLeadHand_TeamMember_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbLeadHand_TeamMember.CheckedChanged
        'Disable locator combobox:
        cbLocators1.Enabled = False
        cbTeamMembers.Enabled = True
    End Sub

    Private Sub rbLeadHand_AnyLocator_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbLeadHand_AnyLocator.CheckedChanged
        cbLocators1.Enabled = True
        cbTeamMembers.Enabled = False
    End Sub


    ''' <summary>
    ''' Validates the choice for the current user's category and fills all outputs. Any failed check
    ''' exits without hiding, so the dialog stays open for another try.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
        'We will do some validation on the inputs, the we will set the values
        Dim SelectedName As String


        Try
            SelectedName = ""
            'Now, start checking from specific cases to generic
            Select Case UserCategoryID
                Case guUserCategory.Administrator, guUserCategory.Dispatcher, guUserCategory.Supervisor
                    'SUPERVISOR or DISPATCHER:
                    '   LOCATORS
                    '   TEAMMEMBERS?  Maybe
                    '   Myself
                    If rbNoone.Checked Then
                        'Unassign the ticket/report
                        SelectedUserID = 0
                        SelectedUserName = "UNASSIGNED"
                        SelectedUserCategory = 0
                        SelectedName = "no one"
                    ElseIf rbSelectYourself.Checked Then
                        SelectedUserID = UserID
                        SelectedUserName = UserName
                        SelectedUserCategory = UserCategoryID
                        SelectedName = "yourself"
                    ElseIf rbSelectLocator.Checked Then
                        'take the chosen locator
                        If cbLocators.SelectedItem Is Nothing Then
                            MsgBox("You have chosen to assign the tickets to a locator, but you " & vbCrLf & _
                                        "have not yet selected one from the list.  Please choose one " & vbCrLf & _
                                        "and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                            Exit Sub
                        Else
                            Dim citem As ComboItem
                            citem = cbLocators.SelectedItem
                            SelectedUserID = citem.ID
                            ' For a combo choice, SelectedUserName is the display text "LastName,
                            ' FirstName EmployeeID", not the login name used for "yourself".
                            SelectedUserName = citem.name
                            SelectedUserCategory = guUserCategory.Locator
                            SelectedName = citem.name
                        End If
                    ElseIf rbSelectLeadhand.Checked Then
                        'assign to the leadhand
                        If cbLeadHands.SelectedItem Is Nothing Then
                            MsgBox("You have chosen to assign the tickets to a leadhand, but you " & vbCrLf & _
                                        "have not yet selected one from the list.  Please choose one " & vbCrLf & _
                                        "and try again.", MsgBoxStyle.Exclamation, "NO LEADHAND SELECTED")
                            Exit Sub
                        Else
                            Dim citem As ComboItem
                            citem = cbLeadHands.SelectedItem
                            SelectedUserID = citem.ID
                            SelectedUserName = citem.name
                            SelectedUserCategory = guUserCategory.Leadhand
                            SelectedName = citem.name
                        End If
                    Else
                        MsgBox("You have not selected someone to assign the selected tickets to. " & vbCrLf & _
                                    "Please choose one and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                        Exit Sub
                    End If

                Case guUserCategory.Leadhand
                    'Leadhand user can select locators, or his teammates who are locators
                    'LEADHAND
                    '   LOCATORS
                    '   TEAMMEMBERS (that are locators)
                    '   Myself
                    If rbLeadHand_TeamMember.Checked Then
                        If cbTeamMembers.SelectedItem Is Nothing Then
                            MsgBox("You have chosen to assign the tickets to a team member, but you " & vbCrLf & _
                                        "have not yet selected one from the list.  Please choose one " & vbCrLf & _
                                        "and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                            Exit Sub
                        Else
                            Dim citem As ComboItem
                            citem = cbTeamMembers.SelectedItem
                            SelectedUserID = citem.ID
                            SelectedUserName = citem.name
                            ' Fixed at 1 whatever category the chosen team member actually has.
                            SelectedUserCategory = guUserCategory.Locator  'Assume she selects a member, not a leadhand
                            SelectedName = citem.name
                        End If
                    ElseIf rbLeadHand_AnyLocator.Checked Then
                        'Go with this locator choice
                        If cbLocators1.SelectedItem Is Nothing Then
                            MsgBox("You have chosen to assign the tickets to a locator, but you " & vbCrLf & _
                                        "have not yet selected one from the list.  Please choose one " & vbCrLf & _
                                        "and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                            Exit Sub
                        Else
                            Dim citem As ComboItem
                            citem = cbLocators1.SelectedItem
                            SelectedUserID = citem.ID
                            SelectedUserName = citem.name
                            SelectedUserCategory = guUserCategory.Locator
                            SelectedName = citem.name
                        End If
                    ElseIf rbLeadHand_Unassign.Checked Then
                        'Assign to myself
                        SelectedUserID = UserID
                        SelectedUserName = UserName
                        SelectedUserCategory = guUserCategory.Leadhand
                        SelectedName = UserName
                    ElseIf rbLeadHand_ReturnToDispatch.Checked Then
                        'Return to dispatch
                        SelectedUserID = 0
                        SelectedUserName = "UNASSIGNED"
                        SelectedUserCategory = guUserCategory.Dispatcher  'Probably a dispatcher.
                        SelectedName = "return to dispatch"
                    Else
                        MsgBox("You have not selected someone to assign the selected tickets to. " & vbCrLf & _
                                    "Please choose one and try again.", MsgBoxStyle.Exclamation, "NO LOCATOR SELECTED")
                        Exit Sub
                    End If
            End Select

            ' Reached only when a branch set every output. After an exception, the form stays open
            ' and the outputs may be partly overwritten.
            Me.Close()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmSelectPersonToAssignTicket.cmdAccept_Click : System was unable to complete the operation", "ERROR IN frmSelectPersonToAssignTicket.cmdAccept_Click")
            End If
        Finally

        End Try
    End Sub

    Private Sub btnAutoDispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoDispatch.Click
        ' Autodispatch leaves SelectedUserName unset. The actual user is worked out again by the
        ' caller, not taken from the label shown on the form.
        SelectedUserCategory = guUserCategory.Locator
        SelectedUserID = 0
        Me.Close()
    End Sub

    Private Sub btnToLSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToLSP.Click
        ' SelectedUserID is 0 for no one, return to dispatch, autodispatch and this button, so
        ' SelectedUserCategory is the only field that tells them apart (0, 3, Locator and 20).
        ' Keep these category values distinct.
        SelectedUserCategory = 20
        SelectedUserID = 0
        Me.Close()
    End Sub

End Class
