Imports System.IO
Imports VelviDex
Imports VelviDex.CodeConstructionTools

Public Class frmUserManager
    ''' <summary>
    ''' Holds the Boolean returned by modStartup_ConnectToLocalDatabase when the form loads.
    ''' </summary>
    Dim bSuccess As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refills the three lists from the database. It runs on load, and again after a save or
    ''' delete, so the lists show rows that were just changed.
    ''' </summary>
    Private Function UpdateSelectionLists() As Boolean

        ' Passed an empty filter, unlike the supervisor list below, which restricts by category.
        PopulateListBoxWithEmployees(lstEmployee, "", 0)

        ' The where clause keeps category 6 out of the category choices.
        PopulateListBox(UserCategoryID, "tbLogin_UserCategories", "UserCategoyID", "Title", " UserCategoyID <> 6", "", True)

        ' Supervisor choices come only from users in category 2 or 4.
        PopulateListBoxWithEmployees(SupervisorID, " UserCategoryID = 2 or UserCategoryID = 4", 0)

    End Function

    ''' <summary>
    ''' The lists are filled first, so selecting index 0 has an item to pick. That selection raises
    ''' SelectedIndexChanged, which loads the first user's details from the server connection before
    ''' the local database connect call runs.
    ''' </summary>
    Private Sub frmUserManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UpdateSelectionLists()

        ' Setting SelectedIndex to 0 on an empty list would throw, so the guard skips it when no
        ' employees exist.
        If lstEmployee.Items.Count > 0 Then

            lstEmployee.SelectedIndex = 0

        End If

        bSuccess = modStartup_ConnectToLocalDatabase()

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        frmMain.DefInstance.Show()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the chosen user's row from the server into the edit fields. A missing row, a cleared
    ''' selection or a null column value all fall into the Catch, which blanks the ID and name
    ''' fields.
    ''' </summary>
    Private Sub lstEmployee_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEmployee.SelectedIndexChanged

        Dim recSet As DataTable
        Dim rs As DBResult
        Dim strEmp As String
        Dim dr As DataRow

        Try
            ' Not the most obvious way to do it but seems to work!
            Dim resultItem As ComboItem
            ' If nothing is selected, resultItem is Nothing and reading its ID throws. The Catch
            ' then handles it like a missing user.
            resultItem = lstEmployee.SelectedItem

            strEmp = "SELECT *    " & _
                "FROM tbLogin_Users where UserID = " & resultItem.ID

            rs = cnnServerConnection.SelectTable(strEmp, True, False)
            recSet = rs.result

            ' Rows.Count is used as a Boolean, so any nonzero count is true. Zero rows throws so
            ' the Catch clears the fields.
            If recSet.Rows.Count Then

                dr = recSet.Rows(0)

            Else

                Throw New IOException

            End If

            UserID.Text = dr("UserID")
            SelectListBoxItem(UserCategoryID, dr("UserCategoryID"))
            ' The password boxes are always blanked. cmdSave writes a password only when the box
            ' is non-empty, so saving without typing one keeps the stored value.
            Password.Text = ""
            Password2.Text = ""
            FirstName.Text = dr("FirstName")
            LastName.Text = dr("LastName")
            SupervisorID.SelectedItem = dr("Supervisor")
            SelectListBoxItem(SupervisorID, dr("Supervisor"))


        Catch ex As Exception

            ' Only the ID and names are cleared. With UserID empty, a later Save throws in cmdSave
            ' instead of running an update.
            UserID.Text = ""
            FirstName.Text = ""
            LastName.Text = ""

            ' Outside reportError debug mode, failures here are silent.
            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, "frmUserManager.lstEmployee_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmUserManager.lstEmployee_SelectedIndexChanged")

            End If

        Finally


        End Try

    End Sub

    ''' <summary>
    ''' The checks run in order: supervisor, category, matching passwords, then placeholder names.
    ''' The first failed check shows a message and exits. Only then is the UPDATE built and run on
    ''' both connections, after which the lists are rebuilt and reselected.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try

            Dim strText As String
            Dim sThisUserID As String
            Dim sHashedPassword As String
            Dim md5Hasher As System.Security.Cryptography.MD5
            Dim resultItem As ComboItem
            Dim resultItem2 As ComboItem

            If SupervisorID.Text = "" Then

                MsgBox("You must select a supervisor for the user before " & vbNewLine & "you can save it. Please add one and try again.", MsgBoxStyle.Exclamation, "INVALID SUPERVISOR")
                Exit Sub

            End If

            If UserCategoryID.Text = "" Then

                MsgBox("You must select a User Category for the user before " & vbNewLine & "you can save it. Please add one and try again.", MsgBoxStyle.Exclamation, "INVALID USER CATEGORY")
                Exit Sub

            End If

            If Password.Text <> Password2.Text Then

                MsgBox("The password does not match " & vbNewLine & "Please enter it again.", MsgBoxStyle.Exclamation, "PASSWORD MISMATCH")
                Exit Sub

            End If

            ' These are the exact placeholder names cmdAddUser writes, so a new user can't be
            ' saved until both names are changed.
            If FirstName.Text = "<EnterFirstName>" Or LastName.Text = "<EnterLastName>" Then

                MsgBox("Please enter a first and last name " & vbNewLine & "for the new user", MsgBoxStyle.Exclamation, "INFORMATION MISSING")
                Exit Sub

            End If

            ' An empty UserID means no user was loaded. The IOException sends control to the Catch
            ' without touching the database.
            If UserID.Text <> "" Then

                sThisUserID = UserID.Text

                resultItem = SupervisorID.SelectedItem

                md5Hasher = New System.Security.Cryptography.MD5CryptoServiceProvider

                ' The hash is computed even for an empty password, but it is only put into the SQL
                ' when the box has text.
                sHashedPassword = GetMd5Hash(md5Hasher, Me.Password.Text)

                ' Not the most obvious way to do it but seems to work!
                resultItem2 = UserCategoryID.SelectedItem


                ' Example with category 3, password left blank, first name A'B, last name C,
                ' supervisor 12 and user 40: update tbLogin_Users set
                ' UserCategoryID=3,FirstName='A''B',LastName='C',Supervisor=12 where UserID = 40
                strText = "update tbLogin_Users set UserCategoryID=" & resultItem2.ID
                If Me.Password.Text <> "" Then
                    strText = strText & ",Password='" & sHashedPassword & "'"
                End If
                ' Doubling each single quote keeps an apostrophe in a name inside the SQL string
                ' literal.
                strText = strText & ",FirstName='" & FirstName.Text.Replace("'", "''") _
                    & "',LastName='" & LastName.Text.Replace("'", "''") _
                    & "',Supervisor=" & resultItem.ID _
                    & " where UserID = " & sThisUserID

                ' The same statement runs locally first, then on the server. If the local call
                ' throws, the server update is skipped.
                cnn.ExecuteNonQuery(strText)

                cnnServerConnection.ExecuteNonQuery(strText)

                ' Rebuilding the lists drops their selections, so category and supervisor are
                ' reselected by the IDs that were just saved.
                UpdateSelectionLists()
                SelectListBoxItem(UserCategoryID, resultItem2.ID)
                SelectListBoxItem(SupervisorID, resultItem.ID)

                MsgBox("User updated in the server database.", MsgBoxStyle.Information, "OPERATION COMPLETED")

            Else

                Throw New IOException

            End If

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, "frmUserManager.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")

            End If

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' SelectedItem is late-bound here. With no selection, reading .id throws and the Catch reports
    ''' it. After an OK confirmation, the delete runs on both connections and the lists are
    ''' refreshed.
    ''' </summary>
    Private Sub cmdDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteUser.Click

        Try

            Dim uID As String
            uID = lstEmployee.SelectedItem.id
            Dim lngResult As MsgBoxResult
            Dim strText As String

            lngResult = MsgBox("Are you sure you wish to delete user " & uID & " from the " & vbNewLine & _
            "system?  Warning this is a very dangerous operation to attempt." & vbNewLine & _
            "You must ensure that the user is not currently assigned any " & vbNewLine & _
            "locates in the system.  If the user is a lead hand, the deletion " & vbNewLine & _
            "will affect all potentially assigned locators under him.  Be very" & vbNewLine & _
            "certain you want to do this.", MsgBoxStyle.OkCancel, "DELETE USER")

            ' Only OK deletes. Cancel or closing the dialog exits without changes.
            If lngResult = MsgBoxResult.Ok Then

                strText = "delete FROM tbLogin_Users where UserID = " & uID

                cnn.ExecuteNonQuery(strText)

                cnnServerConnection.ExecuteNonQuery(strText)

                UpdateSelectionLists()
                MsgBox("User deleted from the server database.", MsgBoxStyle.Information, "OPERATION COMPLETED")

            Else

                Exit Sub
            End If

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, "frmUserManager.cmdDeleteUser_Click: System was unable to complete the operation", "ERROR IN frmUserManager.cmdDeleteUser_Click")
            End If

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Creates a placeholder row for a new ID on both databases and fills the form, so the user
    ''' finishes the record through Save.
    ''' </summary>
    Private Sub cmdAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUser.Click

        Try

            Dim sUserIDtoAdd As String
            Dim strText As String
            Dim strCheck As String
            sUserIDtoAdd = InputBox("Please enter the employee ID for the new employee.", "ENTER EMPOLYEE NUMBER")

            ' InputBox returns an empty string both on Cancel and on an empty entry. Both cases
            ' end here.
            If sUserIDtoAdd = "" Then

                Exit Sub

            End If


            ' OrElse means CDbl runs only after IsNumeric passes, so "abc" is rejected without a
            ' conversion error. For example, "0" fails the lower bound. "12.5" passes this check,
            ' but Integer.Parse below then throws into the Catch.
            If Not IsNumeric(sUserIDtoAdd) OrElse CDbl(sUserIDtoAdd) > maxAllowedUserID OrElse CDbl(sUserIDtoAdd) < 1 Then

                MsgBox("You have entered an invalid user ID.  The id must be a number between 1 and " & vbNewLine & maxAllowedUserID & " Please try again.", MsgBoxStyle.Exclamation, "INVALID USER ID")

                Exit Sub

            End If

            ' The existence check runs only against the local connection.
            strCheck = "select * FROM tbLogin_Users where UserID = " & sUserIDtoAdd

            ' The placeholder row has category 1, supervisor 0, FirstLog 1, and literal
            ' placeholder text for the password and names.
            strText = "Insert into tbLogin_Users " & _
            "(UserID,UserCategoryID,Password,FirstName,LastName,Supervisor, FirstLog) " & _
             "values (" & Integer.Parse(sUserIDtoAdd) & _
             ",1,'<EnterPassword>','<EnterFirstName>','<EnterLastName>', 0, 1)"

            ' A scalar result above 0 is treated as the ID already being taken.
            If (cnn.SelectScalar(strCheck, True, False).result > 0) Then

                MsgBox("You have entered an invalid user ID, since the one" & vbNewLine & "entered is already in use.  Please try again.", MsgBoxStyle.Exclamation, "INVALID USER ID")

                Exit Sub

            End If

            ' The fields are filled before the insert. A random password goes into both boxes, so
            ' the later Save passes the match check and stores its hash over the placeholder.
            UserID.Text = sUserIDtoAdd
            UserCategoryID.SelectedIndex = 0
            Password.Text = GenerateRandomPassword()
            Password2.Text = Password.Text
            FirstName.Text = "<EnterFirstName>"
            LastName.Text = "<EnterLastName>"
            SupervisorID.SelectedIndex = 0

            ' Inserts on the local connection first, then on the server. cmdSave later updates
            ' this row.
            cnn.ExecuteNonQuery(strText)
            cnnServerConnection.ExecuteNonQuery(strText)
            MsgBox("The new user is ready to be added.  Please enter the required " & vbNewLine & "information, and click the save button to complete the operation", MsgBoxStyle.Information, "PROCEED WITH ADDITION")

        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then

                ReportError(ex, " frmUserManager.cmdAddUser_Click: System was unable to complete the operation", "ERROR IN frmUserManager.cmdAddUser_Click")

            End If

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The main form reference is taken before Close, then the main form is shown. cmdExit disposes
    ''' the form instead.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Dim MainWindow As System.Windows.Forms.Form = frmMain.DefInstance
        Me.Close()
        MainWindow.Show()

    End Sub

    ''' <summary>
    ''' Builds an 8-character password from a 58-character set that leaves out O, l, 0 and 1. It has
    ''' no return type, so it returns Object holding a String.
    ''' </summary>
    Private Function GenerateRandomPassword()

        Dim StringsToUse As String

        ' Bytes(3) declares four bytes, exactly what ToUInt32 reads.
        Dim Bytes(3) As Byte

        Dim strGeneratedPassword As String = ""

        Dim Crypto = System.Security.Cryptography.RandomNumberGenerator.Create()

        StringsToUse = "ABCDEFGHIJKLMNPQRSTUVWXYZabcdefghijkmnopqrstuvwxyz23456789"

        Dim NewChar As Integer

        ' Each of the 8 passes draws four fresh random bytes.
        For i As Integer = 0 To 7

            Crypto.GetBytes(Bytes)

            ' Mod keeps the index between 0 and 57. For example, a value of 1000 gives 1000 Mod 58
            ' = 14, which picks P.
            NewChar = CInt(BitConverter.ToUInt32(Bytes, 0) Mod CUInt(StringsToUse.Length))

            strGeneratedPassword = strGeneratedPassword & StringsToUse(NewChar)

        Next

        Return strGeneratedPassword

    End Function

End Class
