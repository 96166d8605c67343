''' <summary>
''' Suggests a dispatch locator and registers new NNX values. SuggestedLocatorID tries the
''' excavator's own locator first, then falls back from NNX to area to locator through DispatchNNX
''' and DispatchAreas.
''' </summary>
Public Class AutoDispatch

    ''' <summary>
    ''' Single quotes are doubled so the NNX fits the SQL literal; new rows start with AreaID 0, and
    ''' errors are displayed, not rethrown.
    ''' </summary>
    Public Shared Sub AddNewNNX(ByVal NNX As String)
        Try
            modGV.cnnServerConnection.ExecuteNonQuery("Insert into DispatchNNX (NNXID,NNX,AreaID) values (null,'" & Replace(NNX, "'", "''") & "',0)")
        Catch ex As Exception
            VelviDex.CodeConstructionTools.DisplayError(ex, "AddNew: System was unable to complete the operation ")
        End Try
    End Sub

    Public Shared Function SuggestedLocatorID(ByVal ExcavatorOneCallCode As Long, ByVal NNX As String) As Integer
        Try
            Dim LocatorIDCommand As String = "Select LocatorID from DispatchExcavator where ExcavatorCode=" & ExcavatorOneCallCode
            Dim thatLocatorID As Long = modGV.cnnServerConnection.SelectScalar(LocatorIDCommand, True, False)
            ' Only a positive excavator locator wins; a stored 0 falls through to the NNX route.
            If thatLocatorID > 0 Then
                Return CInt(thatLocatorID)
            Else
                Dim AreaIDCommand As String = "Select AreaID from DispatchNNX where NNX='" & Replace(NNX, "'", "''") & "'"
                ' An NNX added by AddNewNNX still has area 0, so the next query uses AreaID=0.
                Dim AreaID As Integer = modGV.cnnServerConnection.SelectScalar(AreaIDCommand, True, False)
                Dim LocatorIDCommandbyAreaID As String = "Select LocatorID from DispatchAreas where AreaID=" & AreaID
                Dim LocatorID As Integer = modGV.cnnServerConnection.SelectScalar(LocatorIDCommandbyAreaID, True, False)
                Return LocatorID
            End If
        Catch ex As Exception
            VelviDex.CodeConstructionTools.DisplayError(ex, "AutoDispatch: System was unable to complete the operation ")
            ' Callers get 0 after the error is shown.
            Return 0
        End Try
    End Function

End Class
