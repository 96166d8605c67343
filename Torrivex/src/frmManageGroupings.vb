' Lets a user put a set of locate assignments into one grouping, either a new group or one chosen
' from the existing list. The caller passes assignment IDs through SetLocateList before the form
' runs, then reads GetCancelledStatus, which is set when the user exits or the input cannot be
' matched. On load the list box is filled with entries that begin with each group's ID. The assign
' handler builds one WHERE clause from the locate IDs and confirms with the user. It then takes a
' group ID from the chosen entry or from a new insert and writes it to SubRequestNumber of every
' matched assignment.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports VelviDex.CodeConstructionTools


Public Class frmManageGroupings
    ' This form can be used to group tickets with a locate.  It provides two options
    ' either to create a new grouping or to add a locate or more to an existing group.

    Public cancelledStatus As Boolean = False
    Public selectedGroupID As Integer
    ''' <summary>
    ''' Holds the assignment IDs to group; each is read as a String, and a Nothing entry is treated
    ''' as an empty ID.
    ''' </summary>
    Public locateList As ArrayList

    Public WriteOnly Property SetLocateList() As ArrayList

        Set(ByVal value As ArrayList)
            locateList = value
        End Set

    End Property

    Public ReadOnly Property GetSelectedGroupID() As Integer

        Get
            Return selectedGroupID
        End Get

    End Property

    Public ReadOnly Property GetCancelledStatus() As Boolean

        Get
            Return cancelledStatus
        End Get

    End Property

    ''' <summary>
    ''' Marks the form as cancelled so the caller can tell that no grouping was written.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        cancelledStatus = True

        Me.Close()

    End Sub
    ''' <summary>
    ''' The group list is shown only when grouping into an existing group; the two handlers keep its
    ''' visibility in step with whichever radio button is checked.
    ''' </summary>
    Private Sub rbNewGrouping_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNewGrouping.CheckedChanged

        If rbNewGrouping.Checked Then
            lbGroupingsList.Visible = False
        Else
            lbGroupingsList.Visible = True
        End If

    End Sub

    Private Sub rbExistingGrouping_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbExistingGrouping.CheckedChanged

        If rbExistingGrouping.Checked Then
            lbGroupingsList.Visible = True
        Else
            lbGroupingsList.Visible = False
        End If

    End Sub

    Private Sub cmdAssignTicketsToGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAssignTicketsToGroup.Click

        Dim strSelectLocates As String
        Dim dtbRequestedLocates As DataTable
        Dim intSubRequest As Integer

        Try
            ' Without any IDs the WHERE clause below could not be built, so the form closes as
            ' cancelled.
            If locateList Is Nothing OrElse locateList.Count = 0 Then
                MsgBox("The manage grouping form did not receive any locates " & vbNewLine & _
                       "to group together.  As a result the system in not able " & vbNewLine & _
                       "to compete your request and will return to the calling " & vbNewLine & _
                       "form.", MsgBoxStyle.Exclamation, "ERROR: NO LOCATES AVAILABLE TO GROUP")
                cancelledStatus = True
                Me.Close()
                Exit Sub
            End If

            ' Builds one OR condition per ID, e.g. IDs A and B give where
            ' (tbCompletions_Assignments.AssignmentID = 'A' or
            ' tbCompletions_Assignments.AssignmentID = 'B'); Left then drops the trailing " or "
            ' (four characters). The same clause is reused by the final update.
            Dim strLocCount As String = "where ("
            For Each locCode As String In locateList
                strLocCount &= "tbCompletions_Assignments.AssignmentID = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(locCode, "")) & "' or "
            Next
            strLocCount = VB.Left(strLocCount, Len(strLocCount) - 4)
            strLocCount &= ")"

            strSelectLocates = "Select tbCompletions_Assignments.RequestNumber, tbCompletions_Assignments.SubRequestNumber, tbCompletions_Assignments.CallDate " & _
                                "From tbCompletions_Assignments " & strLocCount
            dtbRequestedLocates = cnnServerConnection.SelectTable(strSelectLocates, True, False).result

            ' Only a result with no rows stops here; if some IDs match and others do not, grouping
            ' goes on with the matched ones.
            If dtbRequestedLocates.Rows.Count < 1 Then
                MsgBox("There has been a problem in matching the requested locates to be " & vbNewLine & _
                       "with the records in the database.  The system is not able to continue " & vbNewLine & _
                       "with the grouping procedure.", MsgBoxStyle.Critical, "ERROR: UNABLE TO LOCATE DATABASE RECORDS")
                cancelledStatus = True
                Me.Close()
                Exit Sub
            End If

            Dim strUserConfirmation As String = "Please confirm that you wish to group the following tickets" & vbNewLine & vbNewLine
            For Each drCurrentRow As DataRow In dtbRequestedLocates.Rows
                strUserConfirmation &= drCurrentRow.Item("RequestNumber") & vbTab & drCurrentRow.Item("CallDate") & vbNewLine
            Next

            If rbExistingGrouping.Checked() Then
                If lbGroupingsList.SelectedItems IsNot Nothing AndAlso lbGroupingsList.SelectedItems.Count() > 0 Then
                    strUserConfirmation &= vbNewLine & "To the existing grouping " & lbGroupingsList.SelectedItem
                    Select Case MsgBox(strUserConfirmation, MsgBoxStyle.YesNo, "PLEASE CONFIRM GROUPING")
                        Case MsgBoxResult.Yes
                            ' The group ID is the first space-separated token of the list entry
                            ' built in the Load handler, converted implicitly to Integer; an entry
                            ' such as "12 ... Main job" yields 12. Changing the entry format in
                            ' Load would break this.
                            intSubRequest = Split(lbGroupingsList.SelectedItem, " ")(0)
                        ' Answering No leaves the form open so the user can change the choice.
                        Case Else
                            Exit Sub
                    End Select
                Else
                    MsgBox("You have chosen to assign the selected locate(s) to an existing group " & vbNewLine & _
                           "but have not selected one from the selection list.  Please choose one  " & vbNewLine & _
                           "and try again.", MsgBoxStyle.Exclamation, "ERROR: NO GROUP SELECTED")
                    Exit Sub
                End If
            Else
                If rbNewGrouping.Checked() Then
                    strUserConfirmation &= vbNewLine & "To a new grouping."
                    Select Case MsgBox(strUserConfirmation, MsgBoxStyle.YesNo, "PLEASE CONFIRM GROUPING")
                        Case MsgBoxResult.Yes
                            Dim strGroupingDescription As String = ""
                            ' InputBox returns an empty string on Cancel as well as on empty
                            ' input, so the prompt repeats until some text is entered.
                            Do While strGroupingDescription = ""
                                strGroupingDescription = InputBox("Please provide description for your new group. ", "INPUT GROUP DESCRIPTION")
                            Loop
                            strSelectLocates = "insert into tbCompletions_AssignmentGroupings (`Desc`) values ('" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(strGroupingDescription) & "')"
                            ' The value returned for the insert becomes the group ID written to
                            ' the assignments below.
                            intSubRequest = cnnServerConnection.InsertWithNewKey(strSelectLocates)
                        Case Else
                            Exit Sub
                    End Select
                End If
            End If


            ' Sets SubRequestNumber of every assignment matched by the earlier WHERE clause to the
            ' chosen group ID; cancelledStatus stays False so the caller treats the form as
            ' completed.
            Dim strGroupLocates As String = "update tbCompletions_Assignments set SubRequestNumber='" & intSubRequest & "' " & strLocCount
            cnnServerConnection.ExecuteNonQuery(strGroupLocates)

            Me.Close()

        Catch excError As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(excError, "frmManageGroupings.cmdAssignTicketsToGroup_Click: System was unable to complete the operation", "ERROR IN frmManageGroupings.cmdAssignTicketsToGroup_Click")
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Fills the group list with one entry per grouping row: ID, creation date and description,
    ''' separated by spaces. The assign handler depends on the ID coming first.
    ''' </summary>
    Private Sub frmManageGroupings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim creationDate As String
            Dim strDesc As String
            Dim dtbGroupsList As DataTable
            Dim strSelectGroupsList As String

            strSelectGroupsList = "Select tbCompletions_AssignmentGroupings.AssignmentGroupingID,  " &
                                        "tbCompletions_AssignmentGroupings.Desc ,  " &
                                        "tbCompletions_AssignmentGroupings.CreationDate  " &
                                        "from tbCompletions_AssignmentGroupings"
            dtbGroupsList = cnnServerConnection.SelectTable(strSelectGroupsList, True, False).result
            For Each drCurrentRow As DataRow In dtbGroupsList.Rows
                Dim strCurrentAssignmentGroupID As String = drCurrentRow.Item("AssignmentGroupingID")

                ' DataRow column lookup by name ignores case, so "creationDate" finds the
                ' CreationDate column; null dates and descriptions become empty strings so the
                ' assignment to a String does not throw.
                If Not IsDBNull(drCurrentRow.Item("creationDate")) Then
                    creationDate = drCurrentRow.Item("creationDate")
                Else
                    creationDate = String.Empty
                End If

                If Not IsDBNull(drCurrentRow.Item("desc")) Then
                    strDesc = drCurrentRow.Item("desc")
                Else
                    strDesc = String.Empty
                End If

                lbGroupingsList.Items.Add(strCurrentAssignmentGroupID & " " & creationDate & " " & strDesc)
            Next

        Catch excError As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(excError, "frmManageGroupings_Load: System was unable to complete the operation", "ERROR IN frmManageGroupings_Load")
            Exit Sub
        Finally
        End Try

    End Sub

End Class
