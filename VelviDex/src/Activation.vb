Imports MySql.Data.MySqlClient
Imports System.Net.NetworkInformation

Public Class Activation
    ''' <summary>
    ''' Returns True at once when the saved Settings.VolumeSerial contains this machine's first
    ''' non-empty MAC address; otherwise shows ActivationForm modally and returns the ReturnValue it
    ''' set, which stays False if the user exits.
    ''' </summary>
    Public Shared Function isActive() As Boolean
        Dim Serial As String = String.Empty
        Dim Mac As String = String.Empty
        Serial = Settings.VolumeSerial
        Mac = GetMacAddress()
        If (Serial.Contains(Mac) = False) Then
            Dim af As ActivationForm = New ActivationForm
            af.ShowDialog()
            If af.ReturnValue = False Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Takes the first adapter in enumeration order whose physical address is non-empty, and
    ''' returns an empty string when there is none.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim adapters() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        For Each adapter As NetworkInterface In adapters
            If (adapter.GetPhysicalAddress().ToString() <> String.Empty) Then
                Return adapter.GetPhysicalAddress().ToString()
            End If
        Next
        Return String.Empty
    End Function
End Class
