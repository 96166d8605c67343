Imports System.Windows.Forms
Imports System.Math
Imports System.Data
Imports System.Data.SQLite
Imports VelviDex
Imports System.Collections.Generic
Imports MySql.Data

Partial Module modUpload

    Private Function modUpload_InsertNewAuxiliaryOnServer() As Boolean
        Try
            Dim strSQL As String = "Select * from tbCompletions_AuxiliaryDetails Where bFieldAdded = 1"
            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)
            For Each rowInsert As DataRow In dt.Rows
                strSQL = "insert into tbCompletions_AuxiliaryDetails (AuxiliaryDetailID,PrimaryID,UtilityID,DrawingStatusID,bFieldAdded) values (null," & rowInsert.Item("PrimaryID") & "," & rowInsert.Item("UtilityID") & "," & rowInsert.Item("DrawingStatusID") & ",0)"
                Dim intNewAuxiliaryID As Long = cnnServerConnection.InsertWithNewKey(strSQL)
                Dim dtAuxiliaryBillings As DataTable = cnn.SelectTable("select * from tbCompletions_Billing where AuxiliaryDetailID=" & rowInsert.Item("AuxiliaryDetailID"), True, False)
                For Each rowInsertBillings As DataRow In dtAuxiliaryBillings.Rows
                    Dim strSQLBilling As String = "Insert into tbCompletions_Billing (BillingID,UtilityBillingCatID,AuxiliaryDetailID,FieldValue,bFieldAdded) Values (null,@UtilityBillingCatID,@AuxiliaryDetailID,@FieldValue," & False & ")"
                    Dim lstBillingParameters As New Dictionary(Of String, String)
                    lstBillingParameters.Add("@UtilityBillingCatID", rowInsertBillings.Item("UtilityBillingCatID").ToString())
                    lstBillingParameters.Add("@AuxiliaryDetailID", intNewAuxiliaryID.ToString())
                    If IsDBNull(rowInsertBillings.Item("FieldValue")) Then
                        lstBillingParameters.Add("@FieldValue", Nothing)
                    Else
                        lstBillingParameters.Add("@FieldValue", rowInsertBillings.Item("FieldValue").ToString())
                    End If
                    If cnnServerConnection.ExecuteParameterizedNonQuery(strSQLBilling, lstBillingParameters, False) = -1 Then Throw New Exception(strSQLBilling)
                Next
            Next

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_InsertNewAuxiliaryOnServer: System was unable to complete the operation", "ERROR IN modUpload_InsertNewAuxiliaryOnServer")
            Return False
        Finally
        End Try
    End Function
    Private Function modUpload_UpdateDetailDataToServer(ByVal tableName As String, ByVal primaryKey As String) As Boolean
        Try
            Dim strSQL As String = "Select * from " & tableName & " Where (bFieldAdded = 0 or bFieldAdded='' or bFieldAdded is null) and isUpdated = 1 order by " & primaryKey & " desc"
            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)

            For Each row As DataRow In dt.Rows
                Dim lstParameters As New Dictionary(Of String, String)
                If IsDBNull(row.Item("FieldValue")) Then
                    strSQL = "Update " & tableName & " set FieldValue = NULL where " & primaryKey & "=" & row.Item(primaryKey)
                Else
                    strSQL = "Update " & tableName & " set FieldValue = @FieldValue where " & primaryKey & "=" & row.Item(primaryKey)
                    lstParameters.Add("@FieldValue", row.Item("FieldValue").ToString())
                End If
                If cnnServerConnection.ExecuteParameterizedNonQuery(strSQL, lstParameters, False) = -1 Then Throw New Exception(strSQL)
            Next

            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_UpdateDetailDataToServer: System was unable to complete the operation", "ERROR IN modUpload_UpdateDetailDataToServer")
            Return False
        Finally
        End Try
    End Function
    Private Function modUpload_UpdateTableDataToServer(ByVal tableName As String, ByVal primaryKey As String) As Boolean
        Try
            Dim strSQL As String = "Select * from " & tableName & " Where (bFieldAdded = 0 or bFieldAdded is null or bFieldAdded = '') order by " & primaryKey & " desc"
            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)
            If dt.Rows.Count = 0 Then Return True
            For Each row As DataRow In dt.Rows
                strSQL = "update " & tableName & " set "
                Dim lstUpdates As New Dictionary(Of String, String)
                For Each col As DataColumn In dt.Columns
                    Dim fieldName As String = col.ColumnName
                    Select Case fieldName
                        Case primaryKey
                            'Do nothing
                        Case Else
                            If IsDBNull(row.Item(fieldName)) Then
                                strSQL &= fieldName & "=null" & row.Item(fieldName) & ","
                            ElseIf col.DataType Is Type.GetType("System.DateTime") Then
                                strSQL &= fieldName & "='" & cnnServerConnection.ConvertDateAndTime(CDate(row.Item(fieldName))) & "',"
                            ElseIf col.DataType Is Type.GetType("System.String") Then
                                strSQL &= fieldName & "=@" & fieldName & ","
                                lstUpdates.Add("@" & fieldName, row.Item(fieldName))
                            Else
                                strSQL &= fieldName & "=@" & fieldName & ","
                                lstUpdates.Add("@" & fieldName, CStr(row.Item(fieldName)))
                            End If
                    End Select
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1) & " where " & primaryKey & "=" & row.Item(primaryKey)
                If cnnServerConnection.ExecuteParameterizedNonQuery(strSQL, lstUpdates, False) = -1 Then Throw New Exception(strSQL)
            Next
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_UpdateTableDataToServer: System was unable to complete the operation", "ERROR IN modUpload_UpdateTableDataToServer")
            Return False
        Finally
        End Try
    End Function
    Private Function modUpload_UpdateAssignmentDataToServer(ByVal tableName As String, ByVal primaryKey As String) As Boolean
        Dim FieldNamesNotAllowedToUploadIfUpdatedOnServer As New HashSet(Of String)({"NoSegments", "LocateAddress", "LocateSubDivision", "LocateCrossStreet", "LocateSecondCrossStreet", "MapReference", "InternalMapRef",
                                                                                     "UnitLot", "StartHouseNumber", "EndHouseNumber", "email", "PhoneNumber", "PhoneExtension", "AlternativeNumber",
                                                                                     "CellNumber", "FaxNumber", "CallerName", "AlternateContact", "TypeOfWork", "WorkDoneFor", "ExtentOfWork",
                                                                                     "Remarks", "bPublicProperty", "bPrivateProperty", "bAreaNotMarked", "bMarkandFax", "bDirectionalDrilling",
                                                                                     "bMachineDig", "bHandDig", "bPremarked"})
        Try
            Dim strSQL As String = "Select * from " & tableName & " Where ExcavatorID <> 0 order by " & primaryKey & " desc"
            Dim dt As DataTable = cnn.SelectTable(strSQL, True, False)
            If dt.Rows.Count = 0 Then Return True

            Dim strAssignmentID As String = " Where AssignmentID In ("
            For Each row As DataRow In dt.Rows
                strAssignmentID &= row.Item("AssignmentID") & ","
            Next
            strAssignmentID = strAssignmentID.Remove(strAssignmentID.Length - 1) & ")"

            Dim serverDT As DataTable
            Dim serverResult = cnnServerConnection.SelectTable("Select AssignmentID, ExcavationDate, OriginalExcavationDate, SubStatusID from " & tableName & strAssignmentID, True, False)
            If serverResult.success = False Then
                If serverResult.errorCode = 1 Then Return False
                Throw New Exception(serverResult.errorMessage)
            Else
                serverDT = serverResult.result
            End If

            For Each row As DataRow In dt.Rows
                strSQL = "update " & tableName & " set "
                Dim lstUpdates As New Dictionary(Of String, String)
                Dim bQueueDateChanged As Boolean = False
                Dim strDateChangedExplanation As String = Nothing
                For Each col As DataColumn In dt.Columns
                    Dim fieldName As String = col.ColumnName

                    If fieldName = primaryKey Then
                        'we dont update primary Key
                    ElseIf fieldName = "SubStatusID" Then
                        If AllowedLocatorUploadSubStatusIDs.Contains(row.Item(fieldName)) Then ' if we are selecting a SubStatusID that is allowed to be uploaded
                            Dim serverDR As DataRow() = serverDT.Select("AssignmentID = " & row.Item("AssignmentID"))
                            Dim serverAssgnSubStatID As Integer = CInt(serverDR(0).Item("SubStatusID"))
                            If OverrideLocatorUploadSubStatusIDs.Contains(serverAssgnSubStatID) = False Then
                                strSQL &= fieldName & "=" & "@" & fieldName & ","
                                lstUpdates.Add("@" & fieldName, row.Item(fieldName))
                            End If
                        End If
                    ElseIf fieldName = "DispatcherRemarks" Then 'we dont update dispatcher remarks
                    ElseIf fieldName = "AppointmentDate" Then 'we dont update Appointment Date
                    ElseIf fieldName = "MeetLocation" Then 'we dont update Meet Location
                    ElseIf fieldName = "LocateTypeID" Then 'we dont update Locate Type ID
                    ElseIf fieldName = "ExcavationDate" Then
                        Dim serverDR As DataRow() = serverDT.Select("AssignmentID = " & row.Item("AssignmentID"))
                        If IsDBNull(row.Item("ExcavationDate")) Then
                            'Do not update if its not there
                        ElseIf IsDBNull(serverDR(0).Item("ExcavationDate")) OrElse serverDR(0).Item("ExcavationDate") < row.Item("ExcavationDate") Then
                            strSQL &= fieldName & "=" & "@" & fieldName & ","
                            lstUpdates.Add("@" & fieldName, cnnServerConnection.ConvertDateAndTime(CDate(row.Item(fieldName))))
                            Dim strExcavationUpdatedSQL As String = "Select Explaination from tbCompletions_Autolog where AssignmentID=" & row.Item("AssignmentID") & " and DescID=1 order by logDate desc limit 0,1"
                            strDateChangedExplanation = cnn.SelectScalar(strExcavationUpdatedSQL, True, False)
                            bQueueDateChanged = True
                        End If
                    Else
                        If (row.Item("CallTypeID") <> CallType.PrivateCall AndAlso FieldNamesNotAllowedToUploadIfUpdatedOnServer.Contains(fieldName)) Then
                            'if it is not of calltype 9, then we do not upload

                        ElseIf IsDBNull(row.Item(fieldName)) Then
                            strSQL &= fieldName & "=" & "@" & fieldName & ","
                            lstUpdates.Add("@" & fieldName, Nothing)
                        ElseIf col.DataType Is Type.GetType("System.DateTime") Then
                            strSQL &= fieldName & "=" & "@" & fieldName & ","
                            lstUpdates.Add("@" & fieldName, cnnServerConnection.ConvertDateAndTime(CDate(row.Item(fieldName))))
                        Else
                            strSQL &= fieldName & "=" & "@" & fieldName & ","
                            lstUpdates.Add("@" & fieldName, row.Item(fieldName))
                        End If
                    End If
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1) & " where " & primaryKey & "=" & row.Item(primaryKey)
                If cnnServerConnection.ExecuteParameterizedNonQuery(strSQL, lstUpdates, False) = -1 Then Throw New Exception(strSQL)
                If bQueueDateChanged Then Queue360(row.Item("AssignmentID"), ThreeSixty.ThreeSixtyResponseType.DateChanged, strDateChangedExplanation)
            Next
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_UpdateAssignmentDataToServer: System was unable to complete the operation", "ERROR IN modUpload_UpdateAssignmentDataToServer")
            Return False
        Finally
        End Try
    End Function
    Public Function modUpload_ReplaceLocalTable(ByVal tableName As String) As Boolean
        Try
            Dim strSQL As String
            Try
                strSQL = " Delete from " & tableName
                cnn.ExecuteNonQuery(strSQL)
            Catch ex As Exception
                'ignore error
            End Try

            strSQL = "select * from " & tableName
            Dim serverResult = cnnServerConnection.SelectTable(strSQL, True, False)
            If serverResult.success = False Then
                If serverResult.errorCode = 1 Then Return False
                If serverResult.errorMessage = "Table 'alroniaTest.tbAdmin_ClearOptions' doesn't exist" Then 'This table doesn't exist client side for performance reasons
                    Return True
                Else
                    Throw New Exception(serverResult.errorMessage)
                End If
            End If
            Dim dt As DataTable = serverResult.result
            For Each row As DataRow In dt.Rows
                strSQL = "Insert into " & tableName & " values ("
                For Each col As DataColumn In dt.Columns
                    If col.DataType Is Type.GetType("System.DateTime") Then
                        If IsDBNull(row.Item(col.ColumnName)) Then
                            strSQL &= "null,"
                        Else
                            strSQL &= "'" & cnn.ConvertDateAndTime(CDate(row.Item(col.ColumnName))) & "',"
                        End If
                    ElseIf col.DataType Is GetType(String) And Not IsDBNull(row.Item(col.ColumnName)) Then
                        strSQL &= "'" & row.Item(col.ColumnName).replace("'", "''") & "',"
                    ElseIf IsDBNull(row.Item(col.ColumnName)) Then
                        strSQL &= "null,"
                    Else
                        strSQL &= "'" & row.Item(col.ColumnName) & "',"
                    End If
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")"
                cnn.ExecuteNonQuery(strSQL)
            Next
            If Not VerifyTableRefresh(tableName, 1) Then Return False
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "modUpload_ReplaceLocalTable: System was unable to complete the operation", "ERROR IN modUpload_ReplaceLocalTable")
            Return False
        Finally
        End Try
    End Function
    Public Function modUpload_ReplaceUsersTable() As Boolean
        Try
            modUpload_DeleteLocalTable("tbLogin_Users")

            'create table
            cnn.ExecuteNonQuery("Create table if not exists tbLogin_Users (UserID integer, EmployeeID integer, UserCategoryID integer,Supervisor integer,FirstName varchar(50),MiddleName varchar(30),LastName varchar(50),Password varchar(50),TruckNum varchar(4),TwoWayNum varchar(7),EmailAddress varchar(254), Archived tinyint(4), FirstLog tinyint)")
            cnn.ExecuteNonQuery("CREATE TABLE IF NOT EXISTS 'tbLogin_UserCategories' (UserCategoyID int(11) NULL ,Title varchar(20) default NULL,AccessLevel int(11) default NULL,Description varchar(50) default NULL)")

            Dim strSQL As String = "select UserID, EmployeeID, UserCategoryID, Supervisor, FirstName, MiddleName, LastName, Password, TruckNum, TwoWayNum, EmailAddress, Archived, FirstLog from tbLogin_Users where UserID in (" & UserID & ",848779)"
            Dim serverResult = cnnServerConnection.SelectTable(strSQL, True, False)
            If serverResult.success = False Then
                If serverResult.errorCode = 1 Then Return False
                Throw New Exception(serverResult.errorMessage)
            Else
                Dim dt As DataTable = serverResult.result
                For Each row As DataRow In dt.Rows
                    strSQL = "Insert into  tbLogin_Users  values ("
                    For Each col As DataColumn In dt.Columns
                        strSQL &= "'" & row.Item(col.ColumnName).ToString().Replace("'", "''") & "',"
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")"
                    cnn.ExecuteNonQuery(strSQL)
                Next
                If Not VerifyTableRefresh("tbLogin_Users", 1) Then Return False
                Return True
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "There has been an error rebuilding the User Table: Please check your internet connection", "ERROR IN modUpload_ReplaceLocalTable")
            Return False
        Finally

        End Try
    End Function
End Module
