' Collects the changes to apply to several tickets at once: a new excavation date, a sub status, a
' dispatcher remark and a custom autolog entry. Accept turns on a public flag for each input that
' holds a value and then hides the form, so the caller reads the flags and explanation strings
' from the same instance afterwards. Picking a date or sub status asks for a name or explanation
' through frmInput, and cancelling that prompt undoes the pick. The loading flag stops those
' prompts while the code itself sets the controls.
Imports System.Windows.Forms
Public Class MultipleTicketChangeSelectionForm

#Region "Variables"
    ''' <summary>
    ''' These flags start False and are set only to True, by Accept.
    ''' </summary>
    Public ChangeExcavationDate As Boolean = False
    Public ChangeSubStatus As Boolean = False
    Public AddDispatcherRemark As Boolean = False
    Public AddCustomAutolog As Boolean = False
    Public SystemClosed As Boolean = False
    Public SubStatusExplanation As String = ""
    Public ExcavationDateExplanation As String = ""
    ''' <summary>
    ''' While True, the date and sub status handlers make no prompt, so changes made by the code are
    ''' not treated as user choices.
    ''' </summary>
    Public loading As Boolean = False
#End Region

#Region "Buttons"

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        ' Each flag is set only when its control is non-empty or has a selection. Cancel leaves
        ' every flag as it was.
        If Not Me.tbExcavationDate.Text = "" Then
            ChangeExcavationDate = True
        End If

        If Not Me.cbSubStatus.SelectedIndex = -1 Then
            ChangeSubStatus = True
        End If

        If Not Me.tbInternalRemarks.Text = "" Then
            AddDispatcherRemark = True
        End If

        If Not Me.tbAddAutolog.Text = "" Then
            AddCustomAutolog = True
        End If

        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A user close is cancelled and the form only hidden, so the instance and its public flags
    ''' stay readable by the caller afterwards. A close that Accept or Cancel started (DialogResult
    ''' set; Mono reports it as UserClosing) goes ahead, so ShowDialog returns that result.
    ''' </summary>
    Private Sub MultipleTicketChangeSelectionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.DialogResult = DialogResult.None Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        loading = True
        ' Setting SelectedDate raises SelectedDateChanged, which writes the date into the textbox.
        ' The textbox is then emptied, so Accept sees no date change until the user picks one.
        calExcavationDate.SelectedDate = Now
        tbExcavationDate.Text = ""

        ' A value of 0 for setting 51 hides the sub status controls. A missing key or any other
        ' value fills the list.
        If Settings.ContainsKey(51) Then
            If Settings(51) = 0 Then
                lblSubStatus.Visible = False
                cbSubStatus.Visible = False
            Else
                PopulateSubStatus()
            End If
        Else
            PopulateSubStatus()
        End If

        loading = False
    End Sub


#End Region

#Region "Change Excavation Date"

    Private Sub calExcavationDate_SelectedDateChanged() Handles calExcavationDate.SelectedDateChanged
        ' The textbox is filled before the prompt. If the prompt is cancelled, the reset below
        ' empties it again.
        tbExcavationDate.Text = calExcavationDate.SelectedDate.Date
        Dim strNameExcavation As String
        Dim excavationForm As frmInput
        If Not loading Then
            strNameExcavation = String.Empty
            excavationForm = New frmInput("Important:  Identify the person who okayed the excavation date change: ", "INPUT Name of person")
            excavationForm.ShowDialog()
            If excavationForm.Cancelled Then
                If tbExcavationDate.Text <> "" Then
                    ' The reset is wrapped in loading so that its own SelectedDateChanged does not
                    ' prompt a second time.
                    loading = True
                    calExcavationDate.SelectedDate = Now
                    tbExcavationDate.Text = ""
                    loading = False
                End If
                Return
            Else
                strNameExcavation = excavationForm.GetResult
                ' Apostrophes are stripped from the name here, while the sub status explanation
                ' doubles them.
                ExcavationDateExplanation = strNameExcavation.Replace("'", "")
            End If
        End If
    End Sub

#End Region

#Region "Change Sub Status"

    Private Sub PopulateSubStatus()
        Try
            ' Any exception is swallowed, which can leave the list empty or only partly filled.
            Dim dtSubStatus As DataTable = cnn.SelectTable("Select * From tbAdmin_SubStatus", True, False)
            Dim subItem As ComboItem
            cbSubStatus.Items.Clear()
            For Each r As DataRow In dtSubStatus.Rows
                subItem = New ComboItem
                subItem.ID = r("SubStatusID")
                subItem.name = r("SubStatusDesc")
                cbSubStatus.Items.Add(subItem)
            Next
        Catch
        End Try
    End Sub

    Private Sub cbSubStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSubStatus.SelectedIndexChanged
        If Not loading Then
            Dim subItem As ComboItem = cbSubStatus.SelectedItem
            Dim strNameSubStatus As String = String.Empty
            Dim subStatusForm As frmInput
            ' The explanation is asked for only when setting 69 is absent or 0. Otherwise it is
            ' cleared.
            If (Not Settings.ContainsKey(69)) OrElse (Settings.ContainsKey(69) AndAlso (Settings(69) = 0)) Then
                subStatusForm = New frmInput("Please provide an explanation for why you are changing the sub status for the ticket", "INPUT Explanation")
                subStatusForm.ShowDialog()
                If subStatusForm.Cancelled Then
                    loading = True
                    ' Setting the index to -1 raises this handler again, and loading stops it from
                    ' prompting. With no selection, Accept leaves ChangeSubStatus False.
                    cbSubStatus.SelectedIndex = -1
                    loading = False
                    Return
                Else
                    strNameSubStatus = subStatusForm.GetResult
                    ' Each single quote is doubled, as in an SQL string literal: for example,
                    ' O'Neil becomes O''Neil.
                    SubStatusExplanation = strNameSubStatus.Replace("'", "''")
                End If
            Else
                SubStatusExplanation = ""
            End If
        End If
    End Sub

#End Region

End Class
