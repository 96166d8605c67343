Imports MySql.Data.MySqlClient
Imports System.Net.NetworkInformation

Public Class ActivationForm
    ''' <summary>
    ''' Read by Activation.isActive after ShowDialog returns; only GenerateComputerID sets it to
    ''' True.
    ''' </summary>
    Public ReturnValue As Boolean = False

    ''' <summary>
    ''' Shared by every instance. Each handler opens it on entry and closes it before returning, so
    ''' the handlers must not run while it is open.
    ''' </summary>
    Private Shared connection As New MySqlConnection("Server=" & Settings.DBServer & ";Port=" & Settings.DBPort & ";Database=" & Settings.DBName & ";Uid=" & Settings.DBUsername & ";Pwd=" & Settings.DBPassword & ";")

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        ReturnValue = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Joins every non-empty adapter address in enumeration order, so two adapters give one
    ''' 24-character string. Activation.isActive later checks that this string contains the first
    ''' address.
    ''' </summary>
    Private Shared Function GetSignature() As String
        Dim Signature As String = String.Empty
        Dim adapters() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        For Each adapter As NetworkInterface In adapters
            If (adapter.GetPhysicalAddress().ToString() <> String.Empty) Then
                Signature &= adapter.GetPhysicalAddress().ToString()
            End If
        Next
        Return Signature
    End Function

    Private Sub btnSubmit_Click(sender As System.Object, e As System.EventArgs) Handles btnSubmit.Click
        connection.Open()
        Dim CompanyID As Integer
        Dim GetCompanyId As String = "Select CompanyID from CompanyCodes where Code=@Code"
        Dim GetCompanyIdCmd As New MySqlCommand(GetCompanyId, connection)
        GetCompanyIdCmd.Parameters.AddWithValue("@Code", TextBox1.Text)
        ' When no row matches the code, ExecuteScalar returns Nothing, which converts to 0.
        CompanyID = GetCompanyIdCmd.ExecuteScalar

        Dim GetComputersLicensed As String = "Select Licenses from CompanyCodes where CompanyID=" & CompanyID
        Dim GetComputersLicensedCmd As New MySqlCommand(GetComputersLicensed, connection)
        Dim ComputersLicensed As Integer = GetComputersLicensedCmd.ExecuteScalar

        Dim GetComputersCount As String = "Select Count(ComputerID) from ActiveComputers where CompanyID=" & CompanyID
        Dim GetComputersCountCmd As New MySqlCommand(GetComputersCount, connection)
        Dim ComputersUsed As Integer = GetComputersCountCmd.ExecuteScalar
        connection.Close()

        ' Checks for a free seat: with Licenses 5 and 4 active computers the fifth is activated,
        ' but at 5 the code is refused.
        If ComputersUsed < ComputersLicensed Then
            Me.GenerateComputerID(GetSignature, CompanyID)
            Me.Hide()
        Else
            MsgBox("Invalid Activation Code, contact VelviDex Inc to get a valid code")
        End If
    End Sub

    ''' <summary>
    ''' Registers this machine under the company, then stores the same signature in
    ''' Settings.VolumeSerial and saves it, so later isActive calls skip the dialog.
    ''' </summary>
    Private Sub GenerateComputerID(ByVal VolumeSerial As String, ByVal CompanyID As Integer)
        connection.Open()
        Dim commandstr As String = "Insert into ActiveComputers (ComputerID,CompanyID,ComputerSignature) values (null," & CompanyID & ",@Signature)"
        Dim Command As New MySqlCommand(commandstr, connection)
        Command.Parameters.AddWithValue("@Signature", VolumeSerial)
        Command.ExecuteNonQuery()

        Settings.VolumeSerial = VolumeSerial
        Dim mysettings As New Settings
        mysettings.Save()
        Me.ReturnValue = True
        connection.Close()
    End Sub
End Class
