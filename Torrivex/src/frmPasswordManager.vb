Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports System.Math
Imports VelviDex.frmBrowser
Imports System.Text.RegularExpressions

''' <summary>
''' Lets the logged-in user edit their own category, first and last name, and password. Load reads
''' the user's row through the server connection when ConnectedToServer is set, otherwise through
''' cnn, and fills the fields. On a first login it disables Cancel so the user must save a new
''' password. Save checks that the two entries match and meet the format rules, optionally hashes
''' the password, then writes the same update through both connections. After a successful save it
''' closes the form by clicking Cancel, which reopens the main form.
''' </summary>
Public Class frmPasswordManager
#Region "Load Module Declarations"

    ''' <summary>
    ''' Holds the stored Password column from load; it is set only when a matching user row exists.
    ''' </summary>
    Public currentPassword As String

    Private Sub frmPasswordManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' POPULATE USER CATEGORIES
        PopulateListBox(UserCategoryID, "tbLogin_UserCategories", "UserCategoyID", "Title", "", "", True)

        ' POPULATE USER INFORMATION DATAROW
        Dim SQL As String
        SQL = "SELECT *    FROM tbLogin_Users where UserID = " & modGV.UserID
        Dim dt As DataTable
        dt = If(ConnectedToServer, cnnServerConnection, cnn).SelectTable(SQL, True, False)
        Dim dr As DataRow
        ' With no matching row the fields stay blank and the jump goes straight to the first-login
        ' check.
        If dt.Rows.Count = 0 Then GoTo line50
        dr = dt.Rows(0)

        'POPULATE USER INFO FIELDS
        UserID.Text = CStr(dr.Item("UserID"))
        SelectListBoxItem(UserCategoryID, CStr(dr.Item("UserCategoryID")))
        currentPassword = CStr(dr.Item("Password"))
        FirstName.Text = CStr(dr.Item("FirstName"))
        LastName.Text = CStr(dr.Item("LastName"))
line50:

        ' Clearing firstLogIn makes the prompt appear once; Cancel stays disabled until a save
        ' succeeds.
        If firstLogIn Then
            msgBox("Please change your default password", MsgBoxStyle.Exclamation, "FIRST LOG IN")
            cmdCancel.Enabled = False
            firstLogIn = False
        End If
    End Sub

#End Region

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Password.Text <> Password2.Text Then
            msgBox("The password does not match " & vbCrLf & "Please enter it again.", MsgBoxStyle.Exclamation, "PASSWORD MISMATCH")
            Exit Sub
        End If

        ' Needs an uppercase letter, a lowercase letter, a digit and at least 8 characters;
        ' "Abcdefg1" passes, while "abcdefg1" fails for lacking a capital.
        If Not ((Regex.IsMatch(Password.Text, "[A-Z]") And Regex.IsMatch(Password.Text, "\d") And Regex.IsMatch(Password.Text, "[a-z]"))) Or Password.Text.Length < 8 Then
            msgBox("Passwords must consist of numbers and letters, " & vbCrLf & "Capital and lowercase, and must be at least 8 characters long", MsgBoxStyle.Exclamation, "PASSWORD FORMAT INCORRECT")
            Exit Sub
        End If
        Try
            Dim SQL As String
            Dim UserIDText, PasswordText As String
            UserIDText = UserID.Text
            PasswordText = Password.Text
            ' When setting 12 equals 1, the value saved is GetMd5Hash's result for the typed text
            ' rather than the text itself.
            If Settings.ContainsKey(12) AndAlso Settings(12) = 1 Then
                'md5 encrypted password
                Dim md5Hash As System.Security.Cryptography.MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
                PasswordText = GetMd5Hash(md5Hash, Password.Text)
            End If

            Dim ComboItem As ComboItem
            ' If no category is selected this is Nothing, ComboItem.ID then throws, and the Catch
            ' block handles it.
            ComboItem = UserCategoryID.SelectedItem

            ' Doubling single quotes keeps names such as D'Arcy inside the SQL string literals;
            ' FirstLog=0 marks the first login as done.
            SQL = "update tbLogin_Users set UserCategoryID=" & ComboItem.ID & ",Password='" & Replace(PasswordText, "'", "''") & _
            "',FirstName='" & Replace(FirstName.Text, "'", "''") & "',LastName='" & Replace(LastName.Text, "'", "''") & _
            "', FirstLog=0 where UserID = " & UserIDText

            ' Runs on the server first; if that throws, the local update is skipped and the error
            ' is reported only in reportError debug mode.
            cnnServerConnection.ExecuteNonQuery(SQL)
            cnn.ExecuteNonQuery(SQL)

            msgBox("User updated in the server database.", MsgBoxStyle.Information, "OPERATION COMPLETED")

            ' Cancel is re-enabled first because PerformClick does nothing on a disabled button.
            cmdCancel.Enabled = True
            cmdCancel.PerformClick()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmUserManager.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
        Finally

        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        frmMain.DefInstance.Show()
    End Sub

    ''' <summary>
    ''' Shows the text only while the button is held; PasswordInvisible masks both boxes again on
    ''' release or when the pointer leaves.
    ''' </summary>
    Private Sub PasswordVisible_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordVisible.MouseDown
        Password.UseSystemPasswordChar = False
    End Sub

    Private Sub Password2Visible_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Password2Visible.MouseDown
        Password2.UseSystemPasswordChar = False
    End Sub

    Private Sub PasswordInvisible(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordVisible.MouseUp, PasswordVisible.MouseLeave, Password2Visible.MouseLeave, Password2Visible.MouseUp
        Password.UseSystemPasswordChar = True
        Password2.UseSystemPasswordChar = True
    End Sub

    ''' <summary>
    ''' Pressing Enter in either password box runs the same checks and save as the Save button.
    ''' </summary>
    Private Sub EnterKeyHit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Password.KeyDown, Password2.KeyDown
        If e.KeyCode = Keys.Enter Then Me.cmdSave.PerformClick()
    End Sub
End Class
