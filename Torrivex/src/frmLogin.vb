Imports System.Security.Cryptography

''' <summary>
''' Lists the users (from the server, or offline from the local database), checks the password and the
''' category, sets the user globals and Settings, and opens the main menu. It stays the application's
''' main form: hidden while the menu is up, shown again on log-off.
''' </summary>
Public Class frmLogin
    Private Users As DataTable

    Public Shared ReadOnly Property DefInstance As frmLogin
        Get
            Return My.Forms.frmLogin
        End Get
    End Property

    ''' <summary>Each showing starts from the local database, an empty password and a fresh user list.</summary>
    Private Sub frmLogin_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        cnn = New SQLiteDB(GetConnectionString(ConnectionType.Local))
        txtPassword.Clear()
        PopulateUsers()
    End Sub

    Public Sub PopulateUsers()
        cbUsers.Items.Clear()
        If ConnectedToServer Then
            Users = cnnServerConnection.SelectTable("select * from tbLogin_Users where Archived = 0 and SystemAccount = 0 order by LastName, FirstName", True, True)
        Else
            Users = cnn.SelectTable("select * from tbLogin_Users where Archived = 0 order by LastName, FirstName", True, True)
        End If
        If Users Is Nothing Then Exit Sub
        For Each row As DataRow In Users.Rows
            cbUsers.Items.Add(New ComboItem(row("UserID"), row("FirstName") & " " & row("LastName")))
        Next
        SetListToLastUserIfPossible()
    End Sub

    ''' <summary>Selects the user that localSettings.dat names (the value of its last ConfigValues entry).</summary>
    Private Sub SetListToLastUserIfPossible()
        Try
            Dim lastUser As XElement = XDocument.Load(Application.StartupPath & "\localSettings.dat").Root.Elements("ConfigValues").Last()
            For Each item As ComboItem In cbUsers.Items
                If CStr(item.ID) = lastUser.Elements().ElementAt(1).Value Then cbUsers.SelectedItem = item
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadSettings()
        Settings.Clear()
        Dim source As IVelviDexDB = If(ConnectedToServer, cnnServerConnection, cnn)
        Dim dt As DataTable = source.SelectTable("select SettingID, SettingValue from tbAdmin_Settings", True, True)
        If dt Is Nothing Then Exit Sub
        For Each row As DataRow In dt.Rows
            Settings(CInt(row("SettingID"))) = CInt(row("SettingValue"))
        Next
    End Sub

    ''' <summary>Keeps a copy of Settings in the local database for a locator or administrator working offline.</summary>
    Private Sub SaveSettingsLocally()
        cnn.ExecuteNonQuery("create table if not exists tbAdmin_Settings (SettingID integer primary key, SettingValue integer)")
        cnn.ExecuteNonQuery("delete from tbAdmin_Settings")
        For Each setting As KeyValuePair(Of Integer, Integer) In Settings
            cnn.ExecuteParameterizedNonQuery("insert into tbAdmin_Settings (SettingID, SettingValue) values (@id, @value)",
                New Dictionary(Of String, Object) From {{"@id", setting.Key}, {"@value", setting.Value}}, False)
        Next
    End Sub

    ''' <summary>
    ''' Empty when the user may log in; otherwise why not. The password is compared as its MD5 hash when
    ''' setting 12 is 1. Categories outside 1-7 are refused.
    ''' </summary>
    Public Function CheckLogin(ByVal user As DataRow, ByVal password As String) As String
        If Settings.ContainsKey(12) AndAlso Settings(12) = 1 Then password = GetMd5Hash(MD5.Create(), password)
        If password <> If(IsDBNull(user("Password")), "", CStr(user("Password"))) Then Return "The password is incorrect."
        If user("UserCategoryID") < 1 OrElse user("UserCategoryID") > 7 Then Return "This user's category gives no access to the system."
        Return String.Empty
    End Function

    Private Sub cmdLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLogin.Click
        Dim item As ComboItem = TryCast(cbUsers.SelectedItem, ComboItem)
        If item Is Nothing Then
            MsgBox("Please select your name.", MsgBoxStyle.Exclamation, "LOG IN")
            Exit Sub
        End If
        Dim user As DataRow = Users.Select("UserID = " & CInt(item.ID))(0)
        LoadSettings()
        Dim problem As String = CheckLogin(user, txtPassword.Text)
        If problem <> String.Empty Then
            txtPassword.Clear()
            MsgBox(problem, MsgBoxStyle.Exclamation, "LOG IN")
            Exit Sub
        End If

        UserID = CInt(user("UserID"))
        UserName = user("FirstName") & " " & user("LastName")
        UserCategoryID = CInt(user("UserCategoryID"))
        EmployeeID = If(IsDBNull(user("EmployeeID")), 0, CInt(user("EmployeeID")))
        UserPhoneNum = If(IsDBNull(user("TwoWayNum")), "", CStr(user("TwoWayNum")))
        firstLogIn = Not IsDBNull(user("FirstLog")) AndAlso CInt(user("FirstLog")) = 1
        CodeConstructionTools.UserID = UserID
        If ConnectedToServer Then
            registerComputerID(If(CStr(VelviDex.Settings.VolumeSerial) <> "", CStr(VelviDex.Settings.VolumeSerial), Environment.MachineName), UserID)
            If UserCategoryID = guUserCategory.Locator OrElse UserCategoryID = guUserCategory.Administrator Then SaveSettingsLocally()
        End If
        Dim lastUser As XElement = <U2><ConfigValues><OptionName>LastUserID</OptionName><OptionValue><%= UserID %></OptionValue></ConfigValues></U2>
        lastUser.Save(Application.StartupPath & "\localSettings.dat")

        Hide()
        frmMain.DefInstance.Show()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub
End Class
