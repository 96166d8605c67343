' Records which computer a user logs in from, using a computer ID and a hardware signature kept in
' the application settings. CheckMe compares the first network adapter's physical address with the
' stored signature. On a match it updates that computer's last login and adds a login row;
' otherwise it inserts a new computer row and saves the new ID and signature. All methods share
' one static connection. Every exception is swallowed, so a failure records nothing and the caller
' is never told.
Imports System.Net.NetworkInformation
Imports MySql.Data.MySqlClient

Public Class RegistrationCheck

    ''' <summary>
    ''' This connection is shared by all calls, so each method opens and closes it around its own
    ''' statements.
    ''' </summary>
    Private Shared connection As New MySqlConnection("Server=" & My.Settings.DBServer & ";Port=" & My.Settings.DBPort & ";Database=" & My.Settings.DBName & ";Uid=" & My.Settings.DBUsername & ";Pwd=" & My.Settings.DBPassword & ";")
    'Records the login of this computer, registering the computer first when needed.
    Public Shared Sub CheckMe(ByVal UserID As Integer)
        Try


            Dim computerID As Integer = 0
            Dim lsComputerID As String = String.Empty
            Dim volumeserial As String = String.Empty
            Dim macAddress As String = String.Empty

            lsComputerID = My.Settings.ComputerID
            volumeserial = My.Settings.VolumeSerial

            macAddress = GetMacAddress()

            'See if a computer object exists
            If lsComputerID <> String.Empty Then
                ' A stored ID that is not numeric makes CInt throw, and the empty Catch then ends
                ' CheckMe silently.
                computerID = CInt(lsComputerID)
            Else
                computerID = 0
            End If


            If computerID = 0 Then 'If there is no Computer ID
                ' This path registers the computer but adds no tbLogin_Login row for this login.
                GenerateComputerID(GetSignature(), UserID)
            Else

                ' The signature joins every non-empty adapter address, so it contains the first
                ' address for as long as that adapter is present. An empty address also matches,
                ' because every string contains the empty string.
                If volumeserial.Contains(macAddress) Then '@Serial exists
                    UpdateLastLogin(computerID, UserID)
                Else
                    GenerateComputerID(GetSignature(), UserID)
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub GenerateComputerID(ByVal VolumeSerial As String, ByVal UserID As Integer)
        Try


            Dim lastInsertID As Integer
            Dim sqlExecute As String
            Dim lastIDQuery As String


            connection.Open()

            'Stage the database Transaction
            sqlExecute = "Insert into tbLogin_Computers (ComputerID,UserID,VolumeSerial,LastLogin) values " +
                "(null," & UserID & ",@VolumeSerial,now())"

            'Prep the command
            Dim SQLcommand As New MySqlCommand(sqlExecute, connection)
            SQLcommand.Parameters.AddWithValue("@VolumeSerial", VolumeSerial)

            'Execute the query
            SQLcommand.ExecuteNonQuery()

            lastIDQuery = "Select last_insert_id()"
            Dim lastCommand As New MySqlCommand(lastIDQuery, connection)

            ' In MySQL, last_insert_id is tracked per connection. It must therefore run on this
            ' same open connection, before Close, to return the ComputerID just generated.
            lastInsertID = CInt(lastCommand.ExecuteScalar)

            connection.Close()

            ' Saving the new ID and signature sends the next CheckMe down the update path.
            My.Settings.ComputerID = lastInsertID
            My.Settings.VolumeSerial = VolumeSerial

            Dim mySettings = My.Settings
            Call mySettings.Save()

        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub UpdateLastLogin(ByVal ComputerID As Integer, UserID As Integer)
        Try
            Dim loginExecute As String
            Dim sqlCommand As String


            connection.Open()

            'Update the date for the computer login
            sqlCommand = "update tbLogin_Computers set LastLogin = now() where ComputerID=" & ComputerID

            Dim lastCommand As New MySqlCommand(sqlCommand, connection)

            lastCommand.ExecuteNonQuery()

            'Stage the database Transaction
            loginExecute = "insert into tbLogin_Login (ComputerID,UserID) values (" & ComputerID & "," & UserID & ")"

            'Prep the command
            Dim loginCommand As New MySqlCommand(loginExecute, connection)

            'Execute the query
            loginCommand.ExecuteNonQuery()


            connection.Close()

        Catch ex As Exception
        End Try
    End Sub


    Private Shared Function GetSignature() As String
        Dim volumeSerial As String = String.Empty
        For Each info As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            ' PhysicalAddress.ToString gives hex digits with no separators, for example
            ' 001122AABBCC. Addresses are joined in enumeration order with no delimiter.
            If info.GetPhysicalAddress().ToString <> String.Empty Then volumeSerial += info.GetPhysicalAddress().ToString
        Next
        Return volumeSerial
    End Function

    Private Shared Function GetMacAddress() As String

        For Each info As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            ' This uses the same format as GetSignature, so the Contains test in CheckMe compares
            ' like with like.
            If info.GetPhysicalAddress().ToString <> String.Empty Then Return info.GetPhysicalAddress().ToString
        Next
        Return String.Empty
    End Function


End Class
