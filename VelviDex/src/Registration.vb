''' <summary>
''' Derives a machine identifier from the MAC address of the first IP-enabled network adapter and
''' checks a pass string against it. GetMacAddress writes the hex letters A–F as 10–15 and colons as
''' dashes, so 0A:1B becomes 010-111. CalculatePass and CalculateSerial do the same thing to each
''' character: they subtract its code from the code of the key character at the same position, taken
''' modulo the key length. Since k − (k − s) = s, CalculateSerial reverses CalculatePass one
''' character at a time. IsValid compares CalculateSerial(Pass) with the identifier stripped of
''' dashes, and returns False for an empty pass or any exception.
''' </summary>
Public Class Registration
    Private Key As String = "{|~" + Chr(127) + "€‚„…†‡ˆ‰Š"

    Shared Function GetMacAddress() As String
        Try
            Dim Mac As String
            Dim mc As New Management.ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim moc As Management.ManagementObjectCollection = mc.GetInstances()

            For Each mo As Management.ManagementObject In moc
                If mo.Item("IPEnabled") = True Then
                    Mac = mo.Item("MacAddress").ToString
                    Mac = Mac.Replace("A", "10")
                    Mac = Mac.Replace("B", "11")
                    Mac = Mac.Replace("C", "12")
                    Mac = Mac.Replace("D", "13")
                    Mac = Mac.Replace("E", "14")
                    Mac = Mac.Replace("F", "15")
                    Mac = Mac.Replace(":", "-")

                    Return Mac
                End If
            Next

            Return "00:11:22:33:44:55"

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "GetMacAddress: System was unable to complete the operation", "ERROR IN GetMacAddress")
            Return Nothing
        Finally

        End Try
    End Function


    Public Function CalculatePass(ByVal Serial As String) As String
        Try
            Serial = Serial.Replace("-", "")
            Dim ret As String = String.Empty
            Dim temp As String = String.Empty
            For i As Integer = 0 To Serial.Length - 1
                temp = Asc(Key.Substring(i Mod Key.Length, 1)) - Asc(Serial.Substring(i, 1))
                ret += Chr(temp)
            Next
            Return ret
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "CalculatePass: System was unable to complete the operation", "ERROR IN CalculatePass")
            Return Nothing
        Finally

        End Try
    End Function

    Public Function CalculateSerial(ByVal Pass As String) As String
        Try
            Dim ret As String = String.Empty
            Dim temp As String = String.Empty
            For i As Integer = 0 To Pass.Length - 1
                temp = Asc(Key.Substring(i Mod Key.Length, 1)) - Asc(Pass.Substring(i, 1))
                ret += Chr(temp)
            Next
            Return ret
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "CalculateSerial: System was unable to complete the operation", "ERROR IN CalculateSerial")
            Return Nothing
        Finally

        End Try
    End Function

    Public Function IsValid(ByVal Pass As String) As Boolean
        Try
            If Pass = String.Empty Then Return False

            Dim unique As String = GetMacAddress()

            If CalculateSerial(Pass) = unique.Replace("-", "") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "IsValid: System was unable to complete the operation", "ERROR IN IsValid")
            Return False
        Finally

        End Try
    End Function
End Class
