''' <summary>
''' Entry of one announcement: start and end date, message and recipient category (0 = everyone).
''' GetCancelledStatus is False only after OK.
''' </summary>
Public Class frmAnnouncementEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As New DateTimePicker
    Friend WithEvents dtpEnd As New DateTimePicker
    Friend WithEvents txtMessage As New TextBox
    Friend WithEvents cbRecipient As New ComboBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Private Cancelled As Boolean = True

    Public Sub New()
        Text = "Announcement"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 260)
        Controls.Add(New Label With {.Text = "Start date:", .Location = New Point(10, 13), .AutoSize = True})
        dtpStart.SetBounds(100, 10, 150, 20)
        Controls.Add(New Label With {.Text = "End date:", .Location = New Point(10, 43), .AutoSize = True})
        dtpEnd.SetBounds(100, 40, 150, 20)
        Controls.Add(New Label With {.Text = "Recipients:", .Location = New Point(10, 73), .AutoSize = True})
        cbRecipient.SetBounds(100, 70, 200, 21)
        cbRecipient.DropDownStyle = ComboBoxStyle.DropDownList
        txtMessage.SetBounds(10, 100, 400, 115)
        txtMessage.Multiline = True
        cmdOK.SetBounds(254, 225, 75, 25)
        cmdOK.Text = "OK"
        cmdCancel.SetBounds(335, 225, 75, 25)
        cmdCancel.Text = "Cancel"
        Controls.AddRange(New Control() {dtpStart, dtpEnd, cbRecipient, txtMessage, cmdOK, cmdCancel})
        CancelButton = cmdCancel
    End Sub

    ''' <summary>"Everyone" (0), then the user categories.</summary>
    Public Sub PopulateRecipients()
        cbRecipient.Items.Clear()
        cbRecipient.Items.Add(New ComboItem(0, "Everyone"))
        Dim categories As DataTable = cnnServerConnection.SelectTable("select UserCategoyID, Title from tbLogin_UserCategories order by UserCategoyID", True, False)
        If categories IsNot Nothing Then
            For Each row As DataRow In categories.Rows
                cbRecipient.Items.Add(New ComboItem(row("UserCategoyID"), row("Title")))
            Next
        End If
        cbRecipient.SelectedIndex = 0
    End Sub

    Public Property SetStartDate As Date
        Get
            Return dtpStart.Value.Date
        End Get
        Set(ByVal value As Date)
            dtpStart.Value = value
        End Set
    End Property

    Public Property setEndDate As Date
        Get
            Return dtpEnd.Value.Date
        End Get
        Set(ByVal value As Date)
            dtpEnd.Value = value
        End Set
    End Property

    Public Property setMessage As String
        Get
            Return txtMessage.Text
        End Get
        Set(ByVal value As String)
            txtMessage.Text = value
        End Set
    End Property

    ''' <summary>The UserCategoryID the announcement is for.</summary>
    Public Property setRecipient As Integer
        Get
            Return CInt(CType(cbRecipient.SelectedItem, ComboItem).ID)
        End Get
        Set(ByVal value As Integer)
            For Each item As ComboItem In cbRecipient.Items
                If CInt(item.ID) = value Then cbRecipient.SelectedItem = item
            Next
        End Set
    End Property

    Public ReadOnly Property GetCancelledStatus As Boolean
        Get
            Return Cancelled
        End Get
    End Property

    ''' <summary>Ends the dialog by its DialogResult (Hide would leave the calling forms disabled under Mono).</summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Cancelled = False
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        DialogResult = DialogResult.Cancel
    End Sub
End Class
