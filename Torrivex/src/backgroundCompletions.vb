Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports System.IO

Public Class backgroundCompletions
    Dim _assignment As Assignment
    Dim _primary As Primary
    Dim selectedAssignmentID As Int64
    Dim selectedPrimaryID As Int64
    Dim BillingCatID As Integer
    Dim success As Boolean = False
    Dim ds As DataSet
    Public Sub New(ByVal assignmentID As Int64, ByVal primaryID As Int64, ByVal BillingCatID As Integer)
        selectedAssignmentID = assignmentID
        selectedPrimaryID = primaryID
        Me.BillingCatID = BillingCatID
        success = LoadAssignment(assignmentID, primaryID)
    End Sub
    Friend Property Assignment() As Assignment
        Get
            Return _assignment
        End Get
        Set(ByVal Value As Assignment)
            _assignment = Value
        End Set
    End Property
    Friend Property Primary() As Primary
        Get
            Return _primary
        End Get
        Set(ByVal Value As Primary)
            _primary = Value
        End Set
    End Property

    Public Function LoadAssignment(ByVal assignmentID As Int64, ByVal primaryID As Int64) As Boolean
        Try
            If UserCategoryID <> UserCategoryType.Locator AndAlso Not ProtectedTicketsCheck(assignmentID) Then Return False
            Assignment = New Assignment
            Primary = Nothing

            Dim success As Boolean = False
            If UserCategoryID = UserCategoryType.Locator Then
                success = Assignment.LoadRecord(assignmentID, primaryID)
            Else
                success = Assignment.LoadRecordProcedure(assignmentID, primaryID)
            End If
            If success Then
                LastAssignmentID = assignmentID
                If primaryID <> -1L Then
                    Primary = Assignment.primaryCollection.Item(1)
                    If IsNothing(Primary) Then Throw New ArgumentException
                End If
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.Loaded_Ticket, " ", Now)
            Else
                Assignment = Nothing
            End If
            Return success
        Catch ex As Exception
            Assignment = Nothing
            Primary = Nothing
            Throw ex
        End Try
    End Function
    Public Sub clearAsync()
        Try
            If Assignment IsNot Nothing AndAlso Primary IsNot Nothing Then
                Dim tempLocateStatus As Integer = Assignment.GetFieldValue("LocateStatusID")
                If Assignment.GetFieldValue("LocateTypeID") = LocateCompletionModeTypes.Project Then
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.ProjectFinished)
                    Assignment.SetFieldValue("LocateStatusDesc", "PROJECT FINISHED")
                    cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set LocateStatusID = 19 where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
                Else
                    Assignment.SetFieldValue("LocateStatusID", LocateStatusType.LocateCompleted)
                    Assignment.SetFieldValue("LocateStatusDesc", "LOCATE COMPLETED")
                    cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set LocateStatusID = 20 where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
                End If
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.ChangeStatus, Assignment.GetFieldValue("LocateStatusDesc") & " to Completed (Office Cleared) ", Now)
                Primary.SetFieldValue("DateCompleted", Now)
                Primary.SetFieldValue("CompletingLocatorID", UserID)
                Dim assignmentID As String = Assignment.GetFieldValue("AssignmentID")
                Dim primaryID As String = Primary.GetFieldValue("PrimaryID")

                cnn.ExecuteNonQuery("Update tbCompletions_Primary Set DateCompleted = '" & cnn.ConvertDateAndTime(Now) & "', UserID=0, CompletingLocatorID=" & UserID & " where PrimaryID = " & primaryID)
                Assignment.SetFieldValue("CurrentLocatorID", 0)
                cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set CurrentLocatorID = 0 where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
                If (Settings.ContainsKey(SettingType.DontArchiveTickets) AndAlso Settings(SettingType.DontArchiveTickets) <> 0) = False Then
                    Primary.SetFieldValue("Archived", 1)
                    cnn.ExecuteNonQuery("Update tbCompletions_Primary Set Archived = 1 where PrimaryID = " & primaryID)
                End If

                Dim clearMessage As String = ""
                If Settings.ContainsKey(SettingType.AddAuxClearMessageToTickets) AndAlso Settings(SettingType.AddAuxClearMessageToTickets) = 1 Then
                    Try
                        Dim auxilCollection As Collection = Primary.auxiliaryDetailsCollection
                        Dim clearItems As String = ""
                        For Each auxil As AuxiliaryDetail In auxilCollection
                            Dim billing As IDisplayableOnDetailGrid
                            billing = auxil.billingCollection.Item(1)
                            clearItems = clearItems + billing.getSubCatTitle.ToUpper + ", "
                        Next
                        If Primary.auxiliaryDetailsCollection.Count > 0 Then
                            Dim tempClear = " are "
                            If Primary.auxiliaryDetailsCollection.Count = 1 Then
                                tempClear = " is "
                            End If
                            clearMessage = "Based on the requester's description: " + clearItems.Remove(clearItems.Length - 2) + tempClear + "clear."
                        End If
                    Catch ex As Exception
                    End Try
                End If
                MarkUtilitiesClear(CLng(primaryID), BillingCatID)
                GeneratePDFWithClearMessage(tempLocateStatus, clearMessage)
                QueueExcavatorDocumentSending()
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 40, "Office Cleared with Manual Lookup by " & UserID & " " & UserName, Now)
            Else
                MsgBox("The change you requested can not be completed, since " & vbCrLf &
                                                    "the ticket in not in state that allows a status change. " & vbCrLf &
                                                    "Pleaes contact your support contact for assistance.")
                Exit Sub
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.ClearTicket: System was unable to complete the operation", "ERROR IN frmCompletions.ClearTicket")
        Finally

        End Try

    End Sub
    Private Function ProtectedTicketsCheck(Optional ByVal AssignmentID As Long = 0) As Boolean
        Try
            If UserCategoryID <> UserCategoryType.Locator Then
                If AssignmentID = 0 Then AssignmentID = Assignment.GetFieldValue("AssignmentID")
                Dim ownerID As Long = CheckTicketOwnership(AssignmentID)
                If ownerID = 0 Then
                    MsgBox("There has been an error connecting to the server" & vbCrLf & vbCrLf & "Please check your connection and attempt to load another ticket", MsgBoxStyle.OkOnly, "Connection Error")
                    Return False
                End If
                If ownerID <> UserID Then
                    Dim fullName As String = cnn.SelectScalar("Select Concat(LastName, "", "", FirstName) From tbLogin_Users Where UserID = " & ownerID)
                    MsgBox("This ticket is currently being accessed by " & fullName & vbCrLf & vbCrLf & "Operations are limited to viewing until this ticket is released", MsgBoxStyle.OkOnly, "Ticket in use")
                End If
                Return True
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.ProtectedTicketsCheck: System was unable to complete the operation", "ERROR IN frmCompletions.ProtectedTicketsCheck")
                Return False
            End If
        End Try
    End Function
    Private Function CheckTicketOwnership(ByVal AssignmentID As Long) As Long

        Try
            Dim ds As DataSet = cnnServerConnection.StoredProcedure("UpdateProtectedTickets", New SQLParameter("AssignID", AssignmentID), New SQLParameter("User_ID", UserID))
            If Not ds Is Nothing Then
                Dim returnValue As Object = ds.Tables(0).Rows(0)("returnValue")
                If returnValue <> -1 Then
                    Return CLng(returnValue)
                End If
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Private Sub MarkUtilitiesClear(ByVal PrimaryID As Long, Optional ByVal BillingCatID As Integer = BillingCategories.CLEARED)
        For Each auxil As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
            Dim billingCOl As Collection = auxil.billingCollection
            For Each billing As Billing In billingCOl
                If billing.getBillingCategoryID = BillingCatID Then
                    billing.SetFieldValue("FieldValue", "1")
                End If
            Next
        Next
        Dim sqlString As String = "Update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID in (Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & PrimaryID & ") and UtilityBillingCatID=" & BillingCatID
        If cnn.ExecuteNonQuery(sqlString) Then
        Else
            Throw New Exception("Error updating Billing information")
        End If
    End Sub


    Private Sub GeneratePDFWithClearMessage(ByVal oldStatus As Integer, Optional ByVal clearMessage As String = "")
        IO.Directory.CreateDirectory(Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\")
        Dim reportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try
        reportDoc.Load(Application.StartupPath & "\Reports\" & GetDrawingFileName(5))
        Dim dt As Custom.DataTable = PreparePrimaryDrawingsForViewingNew(reportDoc)
        If IsNothing(dt) Then
            Primary.SetFieldValue("CompletingLocatorID", "")
            Assignment.SetFieldValue("LocateStatusID", oldStatus)
            cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set LocateStatusID = " & oldStatus & " where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
            cnn.ExecuteNonQuery("Update tbCompletions_Primary Set CompletingLocatorID = """" where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
            MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
            Throw New ApplicationException
        End If
        If Not IsNothing(dt) Then
            Dim pdfFileName As String = Assignment.GetFieldValue("AssignmentID") & "_" & Primary.GetFieldValue("PrimaryID") & ".pdf"
            Assignment.SetFieldValue("PrimaryReportTypeID", 5)
            cnn.ExecuteNonQuery("Update tbCompletions_Assignments Set PrimaryReportTypeID = " & 5 & " where AssignmentID = " & Assignment.GetFieldValue("AssignmentID"))
            dt(0)("ClearMessage") = clearMessage
            reportDoc.SetDataSource(dt)
            reportDoc.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & pdfFileName)
            reportDoc.Close()
            Dim documentFullPath As String = Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & pdfFileName
            If File.Exists(documentFullPath) = False Then
                MsgBox("Due to an report generation error the system is unable to complete " & vbCrLf & "this ticket. Please contact your support personnel for " & vbCrLf & "assistance.  The ticket will not be marked as completed.", MsgBoxStyle.Critical, "ERROR: UNABLE TO UPDATE TICKET")
                Throw New ApplicationException
            End If
            If UserCategoryID = UserCategoryType.Locator Then
                AddSupplementalDocumentToLocalTable(Assignment.GetFieldValue("AssignmentID"), pdfFileName, "Completed Locate Document", True, SupplementalDocumentTypes.CompletionLocateDocument)
            Else
                AddSupplementalDocumentToSever(pdfFileName, Application.StartupPath & "\Documents\" & Assignment.GetFieldValue("AssignmentID") & "\" & pdfFileName, True, "Completed Document", SupplementalDocumentTypes.CompletionLocateDocument)
            End If
        Else
            Throw New ApplicationException
        End If
        Finally
            reportDoc.Close()
            reportDoc.Dispose()
        End Try
    End Sub
    Public Function GetDrawingFileName(ByVal DrawingCategoryID As Integer) As String
        Try
            Dim DrawingFileName As String = String.Empty
            Dim sqlString As String = " select Filename from tbAdmin_AssignmentDrawingCategories where AssignmentDrawingCategoryID=" & DrawingCategoryID
            DrawingFileName = cnn.SelectScalar(sqlString)
            Return DrawingFileName
        Catch ex As Exception
            ReportError(ex, "GetDrawingFileName: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN GetDrawingFileName")
            Return String.Empty
        End Try

    End Function
    Private Function PreparePrimaryDrawingsForViewingNew(ByVal crReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument) As Custom.DataTable
        Try
            If Primary Is Nothing Then Return Nothing
            Dim primaryDrawingsDataTable As New Custom.DataTable()
            Dim fieldDefinitions As CrystalDecisions.CrystalReports.Engine.DatabaseFieldDefinitions = crReportDocument.Database.Tables(0).Fields
            For Each field As CrystalDecisions.CrystalReports.Engine.DatabaseFieldDefinition In fieldDefinitions
                Dim dataType As String = "System." & If(field.ValueType.ToString().Contains("Int"), "Int32", field.ValueType.ToString().Replace("Field", ""))
                Dim value As Type = Type.GetType(dataType)
                If Not value Is Nothing Then
                    primaryDrawingsDataTable.Columns.Add(field.Name, value)
                End If
            Next
            ds = New DataSet
            ds.Tables.Add(primaryDrawingsDataTable)
            ds.Tables(0).Clear()
            If ds.Tables(0).Columns.Contains("UnitsFibre") = False Then
                ds.Tables(0).Columns.Add("UnitsFibre")
            End If
            Dim showMapReference As Boolean = False
            Dim TotalPages As Integer = 1
            Dim recordLimit As Integer = cnn.SelectScalar(" SELECT count(DrawingID)  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (2,6,11,14,15,16,17,22)")
            If recordLimit <> 0 AndAlso recordLimit <> 0 Then
                showMapReference = True
                TotalPages = recordLimit + 1
            End If
            Dim dt As DataTable = cnn.SelectTable(" SELECT DrawingID, DrawingName,LocateArea,From1,To1,From2,To2,LocateApprox  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (1,4,5,8,9,21)")
            For j = 0 To Math.Max(dt.Rows.Count - 1, 0)
                Dim newrow As Custom.DataRow = ds.Tables(0).NewRow
                LoadDefaults(newrow)
                Dim drw As DataRow
                If dt.Rows.Count <> 0 Then
                    drw = dt.Rows(j)
                    newrow("FileName") = Application.StartupPath & "\Drawings\" & drw("DrawingID") & ".jpg"
                End If
                If Settings.ContainsKey(17) AndAlso Settings(17) = 1 AndAlso Assignment.GetFieldValue("CallTypeID") = CallType.SewerLateral Then
                    newrow("LocatedAreaText") = "SEWER CLEARING WORK MUST NOT EXTEND OUTSIDE THE LOCATED AREA WITHOUT OBTAINING A FURTHER LOCATE"
                    newrow("CautionAreaText") = "Caution: Any changes to location or nature of work requires a new locate. Sewer clearing work must not extend outside the Located Area without a new locate. Privately owned services, including sewer service lines, within the located area have not been located - check with the service/property owner. For all Locate requests, including remarks contact, Ontario One Call at 1-800-400-2255 or www.on1call.com"
                    newrow("InfoAreaText") = "NOT VALID FOR EXCAVATION*" & vbCr & "TO BE USED FOR SEWER LINE CLEARING ONLY"
                ElseIf Settings.ContainsKey(17) AndAlso Settings(17) = 1 Then
                    newrow("LocatedAreaText") = "LOCATED AREA: EXCAVATOR SHALL NOT WORK OUTSIDE THE LOCATED AREA WITHOUT OBTAINING ANOTHER LOCATE"
                    newrow("CautionAreaText") = "Caution: The markings may disappear or be misplaced. Should sketch markings not coincide, a new locate must be obtained. This is based on information given at the time. Any changes to location or nature of work requires a new locate. The EXCAVATOR  must not work outside the indicated Located Area without a further locate by the company. Privately owned facilities may be present in the Locate Area, check with the property owner."
                    newrow("InfoAreaText") = "Line Location Request"
                End If
                newrow("TotalPages") = TotalPages
                newrow("RequestNumber") = Assignment.GetFieldValue("RequestNumber")
                newrow("SubRequestNumber") = Primary.GetFieldValue("PrimaryID")
                newrow("UpdateOf") = Assignment.GetFieldValue("UpdateOf")
                newrow("City") = Assignment.GetFieldValue("LocateSubRegionName")
                newrow("EntryDate") = CDate(Assignment.GetFieldValue("EntryDate")).ToShortDateString
                newrow("CallDate") = CDate(Assignment.GetFieldValue("CallDate")).ToShortDateString
                newrow("Email") = Assignment.GetFieldValue("email")
                newrow("PageNumber") = 1
                If Not (IsDBNull(Assignment.GetFieldValue("OriginalExcavationDate")) Or Assignment.GetFieldValue("OriginalExcavationDate") = String.Empty) Then
                    newrow("OrgExcavationDate") = Assignment.GetFieldValue("OriginalExcavationDate")
                End If
                If Not IsDBNull((Assignment.GetFieldValue("ExcavationDate"))) And Assignment.GetFieldValue("ExcavationDate") <> "" Then
                    newrow("ExcavationDate") = Assignment.GetFieldValue("ExcavationDate")
                End If
                newrow("ExcavatorName") = Assignment.GetFieldValue("ExcavatorName")
                newrow("ExcavatorAddress") = Assignment.GetFieldValue("ExcavatorAddress") & ",    " & Assignment.GetFieldValue("ExcavatorCity")
                newrow("RequestedBy") = Assignment.GetFieldValue("ExcavatorName")
                newrow("CallerName") = Assignment.GetFieldValue("CallerName")
                newrow("PhoneNumber") = Assignment.GetFieldValue("PhoneNumber") & Assignment.GetFieldValue("PhoneExtension")
                newrow("FaxNumber") = Assignment.GetFieldValue("FaxNumber")
                If Not (IsDBNull(Assignment.GetFieldValue("AppointmentDate")) Or Assignment.GetFieldValue("AppointmentDate") = String.Empty) Then
                    newrow("AppointmentDate") = Assignment.GetFieldValue("AppointmentDate")
                End If
                If Assignment.GetFieldValue("bSiteMeetRequired") = 1 Then
                    newrow("SiteMeetRequired") = True
                Else
                    newrow("SiteMeetRequired") = False
                End If
                newrow("TypeOfWork") = Assignment.GetFieldValue("TypeOfWork")
                newrow("ExtentOfWork") = Assignment.GetFieldValue("ExtentOfWork")
                newrow("CallerRemarks") = Assignment.GetFieldValue("ExtentOfWork") & Assignment.GetFieldValue("Remarks") & Assignment.GetFieldValue("MapReference")
                If dt.Rows.Count > 0 Then

                    newrow("LocateArea") = drw.Item("LocateArea")
                    newrow("From1") = drw.Item("From1")
                    newrow("To1") = drw.Item("To1")
                    newrow("From2") = drw.Item("From2")
                    newrow("To2") = drw.Item("To2")
                    newrow("LocateApproxMetallicPipe") = drw("LocateApprox")
                End If
                Try
                    Dim sqlString As String
                    If LocatingForType = 1 Then
                        sqlString = " SELECT PolygonCode, tbAdmin_Utilities.UtilityName, tbAdmin_Utilities.LogoFile, tbAdmin_Utilities.FooterText, tbAdmin_Utilities.HeaderText, tbAdmin_Utilities.UtilityDesc, tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_Utilities on tbAdmin_Utilities.UtilityID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & drw("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"
                    ElseIf LocatingForType = 2 Then
                        sqlString = " SELECT PolygonCode, tbAdmin_UtilityCategories.UtilityCatDesc as 'UtilityName', tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_UtilityCategories on tbAdmin_UtilityCategories.UtilityCatID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & drw("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"
                    End If


                    Dim dt3 As DataTable = cnn.SelectTable(sqlString)
                    If LocatingForType = 2 Then
                        For Each dr3 As DataRow In dt3.Rows
                            newrow("LocatingFor_" & dr3("UtilityName")) = True
                        Next
                    End If
                Catch
                End Try
                If Not UserName.Trim().Contains(" ") Then
                    newrow("LocatedBy") = UserName.Trim()
                ElseIf Settings.ContainsKey(60) AndAlso Settings(60) = 1 Then
                    Dim LocatorName As String = UserName.Substring(0, UserName.IndexOf(" ")) & " " & Trim(Mid(UserName, InStr(UserName, " "))).Substring(0, 1) & "."
                    newrow("LocatedBy") = LocatorName
                Else
                    newrow("LocatedBy") = UserName.Substring(0, 1) & ". " & Trim(Mid(UserName, InStr(UserName, " ")))
                End If
                Try
                    newrow("ProjectNum") = Assignment.GetFieldValue("ProjectNum")
                    newrow("PONum") = Assignment.GetFieldValue("PONum")
                    newrow("Mileage") = Assignment.GetFieldValue("Mileage")
                    Dim subDiv As String = Assignment.GetFieldValue("LocateSubDivision")
                    newrow("SubDivision") = Assignment.GetFieldValue("LocateSubDivision")
                    If ds.Tables(0).Columns.Contains("DepthOfWork") And Assignment.Fields.Contains("DepthOfWork") Then newrow("DepthOfWork") = Assignment.GetFieldValue("DepthOfWork")
                    If ds.Tables(0).Columns.Contains("Cyvivo") And Assignment.Fields.Contains("Cyvivo") Then newrow("Cyvivo") = Assignment.GetFieldValue("Cyvivo")
                    If ds.Tables(0).Columns.Contains("bPremarked") And Assignment.Fields.Contains("bPremarked") Then newrow("bPremarked") = CBool(Assignment.GetFieldValue("bPremarked"))
                    If ds.Tables(0).Columns.Contains("bWorkPlanSubmitted") And Assignment.Fields.Contains("bWorkPlanSubmitted") Then newrow("bWorkPlanSubmitted") = CBool(Assignment.GetFieldValue("bWorkPlanSubmitted"))
                    If ds.Tables(0).Columns.Contains("b3rdPartyLocates") And Assignment.Fields.Contains("b3rdPartyLocates") Then newrow("b3rdPartyLocates") = CBool(Assignment.GetFieldValue("b3rdPartyLocates"))
                    If ds.Tables(0).Columns.Contains("bGoTransitOther") And Assignment.Fields.Contains("bGoTransitOther") Then newrow("bGoTransitOther") = CBool(Assignment.GetFieldValue("bGoTransitOther"))
                    If ds.Tables(0).Columns.Contains("EndExcavationDate") And Assignment.Fields.Contains("EndExcavationDate") AndAlso Not IsDBNull(Assignment.GetFieldValue("EndExcavationDate")) Then newrow("EndExcavationDate") = CDate(Assignment.GetFieldValue("EndExcavationDate"))


                Catch

                End Try
                Try
                    newrow("LocatorPhoneNum") = UserPhoneNum
                Catch
                End Try
                Dim tempAddress As String = String.Empty
                If Assignment.GetFieldValue("EndHouseNumber") <> "" Then
                    tempAddress = Assignment.GetFieldValue("StartHouseNumber") & "-" & Assignment.GetFieldValue("EndHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
                Else
                    tempAddress = Assignment.GetFieldValue("StartHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
                End If
                newrow("Address") = tempAddress
                newrow("SewerAddress") = tempAddress
                newrow("CrossStreet1") = Assignment.GetFieldValue("LocateCrossStreet")
                newrow("CrossStreet2") = Assignment.GetFieldValue("LocateSecondCrossStreet")
                If Primary.GetFieldValue("DigAreaAlteredCheckbox") = True Then
                    newrow("DigAreaAlteredCheckbox") = True
                Else
                    newrow("DigAreaAlteredCheckbox") = False
                End If
                newrow("DigAreaAlteredPerson") = Primary.GetFieldValue("DigAreaAlteredPerson")

                If Not (IsDBNull(Primary.GetFieldValue("DateCompleted")) Or Primary.GetFieldValue("DateCompleted") = String.Empty) Then
                    newrow("DateAndTime") = Primary.GetFieldValue("DateCompleted")
                End If

                If Not (IsDBNull(Primary.GetFieldValue("TimeIn")) Or Primary.GetFieldValue("TimeIn") = String.Empty) Then
                    newrow("TimeIn") = Primary.GetFieldValue("TimeIn")
                End If

                If Not (IsDBNull(Primary.GetFieldValue("TimeOut")) Or Primary.GetFieldValue("TimeOut") = String.Empty) Then
                    newrow("TimeOut") = Primary.GetFieldValue("TimeOut")
                End If
                If (Assignment.GetFieldValue("AcceptedBy")) IsNot String.Empty Then
                    newrow("AcceptedBy") = Assignment.GetFieldValue("AcceptedBy")
                End If


                Select Case Assignment.GetFieldValue("LocateStatusID")
                    Case 12 : newrow("Status") = "NO SHOW"
                    Case 14 : newrow("Status") = "NOT STARTED"
                    Case 15 : newrow("Status") = "READY FOR DISPATCHING"
                    Case 16 : newrow("Status") = "DISPATCHED TO LEADHAND"
                    Case 17 : newrow("Status") = "DISPATCHED TO LOCATOR"
                    Case 18 : newrow("Status") = "DIG COMPLETED"
                    Case 19 : newrow("Status") = "PROJECT FINISHED"
                    Case 20 : newrow("Status") = "LOCATE COMPLETED"
                    Case 21 : newrow("Status") = "ON HOLD"
                    Case 22 : newrow("Status") = "IN THE FIELD"
                    Case 23 : newrow("Status") = "PROJECT ON GOING"
                    Case 24 : newrow("Status") = "LOCATE ON GOING"
                    Case 25 : newrow("Status") = "OFFICE CANCELLED "
                    Case 26 : newrow("Status") = "ASSISTANCENEEDED"
                    Case 27 : newrow("Status") = "ARCHIVED"
                End Select
                Select Case Assignment.GetFieldValue("RequesterTypeID")
                    Case 1 : newrow("RequestType") = "CONTRACTOR"
                    Case 2 : newrow("RequestType") = "HOMEOWNER"
                    Case 3 : newrow("RequestType") = "MUNICIPALITY"
                    Case 4 : newrow("RequestType") = "OTHER"
                    Case 6 : newrow("RequestType") = "UNKNOWN"
                    Case 5 : newrow("RequestType") = "UTILITY"
                    Case Else : newrow("RequestType") = " "
                End Select
                newrow("CallType") = Assignment.GetFieldValue("CallTypeDesc")
                If showMapReference Then
                    newrow("AdditionalAuxilarySheets") = True
                Else
                    newrow("AdditionalAuxilarySheets") = False
                End If
                Dim val As String
                For Each detail As CommonDetail In Primary.commonDetailsCollection
                    If detail.getValueXSD <> "" Then
                        If primaryDrawingsDataTable.Columns.Contains(detail.getValueXSD) Then
                            Dim col As Data.DataColumn = primaryDrawingsDataTable.Columns(detail.getValueXSD)
                            Select Case col.DataType
                                Case GetType(String)
                                    If detail.GetFieldValue("FieldValue") = "False" Or detail.GetFieldValue("FieldValue") = "" Then
                                        val = ""
                                    Else
                                        val = detail.GetFieldValue("FieldValue")
                                    End If
                                Case GetType(Boolean)
                                    val = detail.getValue
                                    Try
                                        If val = "1" Then
                                            val = True
                                        ElseIf val = "0" OrElse val = "" Then
                                            If Not newrow(detail.getValueXSD) = True Then
                                                val = False
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                            End Select
                            newrow(detail.getValueXSD) = val
                        End If
                    End If
                Next
                For Each detail As PrimaryDetail In Primary.primaryDetailsCollection
                    If detail.getValueXSD <> "" Then
                        If primaryDrawingsDataTable.Columns.Contains(detail.getValueXSD) Then
                            Dim col As Data.DataColumn = primaryDrawingsDataTable.Columns(detail.getValueXSD)
                            Select Case col.DataType
                                Case GetType(String)
                                    If detail.GetFieldValue("FieldValue") = "False" Or detail.GetFieldValue("FieldValue") = "" Then
                                        val = ""
                                    Else
                                        val = detail.GetFieldValue("FieldValue")
                                    End If
                                Case GetType(Boolean)
                                    val = detail.getValue
                                    Try
                                        If val = "1" Then
                                            val = True
                                        ElseIf val = "0" OrElse val = "" Then
                                            If Not newrow(detail.getValueXSD) = True Then
                                                val = False
                                            Else
                                                val = True
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Case GetType(Decimal)
                                    val = detail.getValue
                                    If val = "" Then
                                        val = 0
                                    End If
                                Case Else
                            End Select
                            newrow(detail.getValueXSD) = val
                        End If
                    End If
                Next
                Try
                    If AdditionalDetailsType = 2 Then
                        newrow("AtlasPlates") = Primary.GetFieldValue("AtlasPlates")
                        newrow("FieldNotes") = Primary.GetFieldValue("FieldNotes")
                        newrow("DatapackNum") = Primary.GetFieldValue("DatapackNum")
                        newrow("NetworkXNum") = Primary.GetFieldValue("NetworkXNum")
                        newrow("DiameterOfMain") = Primary.GetFieldValue("DiameterOfMain")
                        newrow("MapReference") = Assignment.GetFieldValue("MapReference")
                    ElseIf AdditionalDetailsType = 3 Then
                        newrow("FieldNotes") = Primary.GetFieldValue("FieldNotes")
                        newrow("Other") = Primary.GetFieldValue("Other")
                    End If
                Catch
                End Try
                Dim clearItems As String = ""
                Dim clearCount As Integer = 0

                newrow("CommentsToExcavator") = Primary.GetFieldValue("CommentsToExcavator")
                newrow("IDNumber") = EmployeeID
                For Each auxil As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
                    Dim auxilUtilityID As Integer = CInt(auxil.GetFieldValue("UtilityID"))
                    Dim billingCOl As Collection = auxil.billingCollection

                    Dim units As String = String.Empty
                    Dim shortName As String = String.Empty
                    Dim logoFile As String = String.Empty
                    Dim DESC As String = String.Empty
                    Dim dt2 As DataTable = cnn.SelectTable("Select UtilityName,LogoFile,UtilityDesc from tbAdmin_Utilities where UtilityID = " & auxilUtilityID)
                    DESC = dt2.Rows(0).Item("UtilityDesc")
                    shortName = dt2.Rows(0).Item("UtilityName")
                    logoFile = dt2.Rows(0).Item("LogoFile")
                    units = "Units" & DESC
                    newrow("LocatingFor") = newrow("LocatingFor") & shortName & ", "
                    If logoFile <> String.Empty Then newrow("LogoFile") = Application.StartupPath & "\Reports\Logos\" & logoFile Else newrow("LogoFile") = String.Empty
                    If units <> String.Empty Then
                        For Each billing As Billing In billingCOl
                            If billing.getValueDesc.ToUpper = "MARKED" Or billing.getValueDesc.ToUpper = "HOURLY MARKED" Or billing.getValueDesc.ToUpper = "SINGLE CIVIC MARK" Then
                                If billing.getValue > 0 Then
                                    newrow("Marked" & DESC) = 1
                                    newrow("Cleared" & DESC) = 0
                                End If
                            ElseIf billing.getValueDesc.ToUpper = "CLEAR" Or billing.getValueDesc.ToUpper = "HOURLY CLEAR" Or billing.getValueDesc = "Office Clear" Or billing.getValueDesc.ToUpper = "CLEARED" Or billing.getValueDesc.ToUpper = "HOURLY VISUAL CLEAR" Or billing.getValueDesc.ToUpper = "FIELD CLEAR" Or billing.getValueDesc.ToUpper = "VISUAL CLEAR" Or billing.getValueDesc.ToUpper = "VISUAL/FIELD CLEAR" Or billing.getValueDesc.ToUpper = "SINGLE CIVIC CLEAR" Then
                                If billing.getValue > 0 And newrow("Marked" & DESC) = 0 Then
                                    If Not clearItems.Contains(auxil.billingCollection.Item(1).getSubCatTitle.ToUpper) Then
                                        clearItems = clearItems & auxil.billingCollection.Item(1).getSubCatTitle.ToUpper & ", "
                                        clearCount = clearCount + 1
                                    End If
                                    newrow("Cleared" & DESC) = 1
                                End If
                            ElseIf billing.getValueDesc = "Civic 1-2" Then
                                If billing.getValue > 0 Then
                                    newrow("Marked" & DESC) = 1
                                End If
                            End If
                            If billing.getValueDesc.ToUpper = "MARKED" Then
                                If billing.getValue = 1 Then newrow("LocatingFor_" & DESC) = 1
                            End If
                            If billing.getValueDesc = "Escalation" Then
                                If billing.getValue = 1 Then newrow("Escalation") = True
                            End If
                            If billing.getValueDesc = "MARKED" Then Continue For
                            If billing.getValueDesc = "CLEARED" Then Continue For
                            If billing.getValue = 0 Then Continue For
                            If billing.getValueDesc = "P/C" Then
                                newrow(units) = "P/C"
                            ElseIf billing.getValueDesc = "STREET LIGHTING" Then
                                newrow("UnitsStreetLighting") = newrow("UnitsStreetLighting") & "S.L.-" & billing.getValue
                            ElseIf billing.getValueDesc = "Travel Hrs" Then
                                newrow("UnitsStreetLighting") = billing.getValue
                            Else
                                newrow(units) = newrow(units) & " " & billing.getValueDesc & "-" & billing.getValue & " "
                            End If
                        Next

                    End If
                Next
                Dim utilCount As Integer
                If Settings.ContainsKey(SettingType.AddAuxClearMessageToTickets) AndAlso Settings(SettingType.AddAuxClearMessageToTickets) = 1 Then
                    utilCount = 1
                Else
                    utilCount = 0
                End If
                Dim userIsNotOperator As Boolean = (UserCategoryID <> UserCategoryType.Locator)
                Dim noAutoClear As Integer
                If Settings.ContainsKey(81) AndAlso Settings(81) <> 0 Then
                    noAutoClear = 0
                Else
                    noAutoClear = 1
                End If
                If utilCount And (userIsNotOperator Or noAutoClear) Then
                    Try
                        If clearCount > 0 Then
                            Dim tempClear As String = " are "
                            If clearCount = 1 Then
                                tempClear = " is "
                            End If
                            clearItems = "Based on the requester's description: " + clearItems.Remove(clearItems.Length - 2) + tempClear + "clear."
                            If ds.Tables(0).Columns.Contains("ClearMessage") Then newrow("ClearMessage") = clearItems
                        End If
                    Catch ex As Exception
                    End Try
                End If
                newrow("Status_MarkAndFax") = False
                newrow("Status_LeftOnSite") = False
                newrow("Status_Other") = False
                If Assignment.GetFieldValue("email") <> "" Then
                    newrow("Status_Other") = True
                End If
                If Assignment.GetFieldValue("FaxNumber") <> "" Then
                    newrow("Status_MarkAndFax") = True
                End If
                ds.Tables(0).Rows.Add(newrow)
            Next

            ds.Tables.Remove(primaryDrawingsDataTable)
            Return primaryDrawingsDataTable

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.PreparePrimaryDrawingsForViewing: System was unable to complete the operation", "ERROR IN frmCompletions.PreparePrimaryDrawingsForViewing")
            Return Nothing
        Finally
        End Try
    End Function

    Public Sub LoadDefaults(ByRef newrow As DataRow)
        Try
            For Each col As DataColumn In newrow.Table.Columns
                If col.DataType.FullName = "System.Boolean" Then
                    newrow(col) = False
                End If
            Next
        Catch

        End Try
    End Sub
    Public Sub QueueExcavatorDocumentSending()
        Try
            Dim docCount As Integer
            Dim countDocumentscmdText As String = "Select count(DocumentID) from tbCompletions_Documents where isSendable=true and AssignmentID=" & Assignment.GetFieldValue("AssignmentID")
            docCount = cnnDocConnection.SelectScalar(countDocumentscmdText)
            If docCount > 0 Then
                Dim QueueEmailSending As Integer = 1
                If Settings.ContainsKey(66) AndAlso Settings(66) = 0 Then
                    QueueEmailSending = 1
                Else
                    QueueEmailSending = 0
                End If
                If QueueEmailSending Or Settings.ContainsKey(66) = False Then
                    Dim fq As New FaxQueue
                    Dim emailsent As Boolean = False
                    If isValidEmail(Assignment.GetFieldValue("email")) Then
                        Dim getBlacklistemailcmdText As String = "Select EmailAddress from EmailBlacklist where EmailAddress=" & SqlText(Assignment.GetFieldValue("email"))
                        Dim email As String = cnnServerConnection.SelectScalar(getBlacklistemailcmdText)
                        If email <> Assignment.GetFieldValue("email") Then
                            Dim emailID As Long = fq.AddEmail(Primary.GetFieldValue("PrimaryID"), Assignment.GetFieldValue("email"), Assignment.GetFieldValue("AssignmentID"), 0, 1)
                            fq.AddStatus("Email", emailID, FaxQueue.FaxStatus.Gathered)
                            emailsent = True
                        Else
                            emailsent = False
                        End If
                    Else : emailsent = False
                    End If
                    Dim QueueFaxSending As Integer = 1
                    If Settings.ContainsKey(58) AndAlso Settings(58) = 1 Then
                        QueueFaxSending = 1
                    Else
                        QueueFaxSending = 0
                    End If

                    If QueueFaxSending Or (emailsent = False) Then
                        If isValidFax(Assignment.GetFieldValue("FaxNumber")) = True Then
                            Dim getFaxBlacklistcmdText As String = "Select FaxNumber from FaxBlacklist where FaxNumber=" & SqlText(Assignment.GetFieldValue("FaxNumber"))
                            Dim fax As String = cnnServerConnection.SelectScalar(getFaxBlacklistcmdText)
                            If fax <> Assignment.GetFieldValue("FaxNumber") Then
                                Dim FaxID As Long = fq.AddFax(Primary.GetFieldValue("PrimaryID"), Assignment.GetFieldValue("FaxNumber"), Assignment.GetFieldValue("AssignmentID"))
                                fq.AddStatus(FaxID, FaxQueue.FaxStatus.Gathered)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "QueueExcavatorDocumentSending: System was unable to complete the operation", "ERROR IN QueueExcavatorDocumentSending")
            Exit Sub
        End Try
    End Sub


    Public Sub SendToLSP(ByVal StationCodesToClear As Collection, ByVal StationCodesToLocate As Collection, ByVal StationCodesToCancel As Collection)
        Try
            Dim requestNum As String = Assignment.GetFieldValue("RequestNumber")
            Dim assignID As Long = Assignment.GetFieldValue("AssignmentID")
            For Each stationCode As String In StationCodesToClear
                Dim isEmail As Boolean = cnnServerConnection.SelectScalar("Select isEmail from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode=" & SqlText(stationCode))
                If Not isEmail Then
                    Dim InsertNewRecord As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & requestNum & ",'CLEAR'," & SqlText(stationCode) & ")"
                    cnn.ExecuteNonQuery(InsertNewRecord)
                    CreateNewAutolog(assignID, UserID, 42, "Queued Cleared to LSP:" & stationCode, Now)

                End If
            Next
            For Each stationCode As String In StationCodesToCancel
                Dim isEmail As Boolean = cnnServerConnection.SelectScalar("Select isEmail from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode=" & SqlText(stationCode))
                If Not isEmail Then
                    Dim InsertNewRecord As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & requestNum & ",'CANCEL'," & SqlText(stationCode) & ")"
                    cnn.ExecuteNonQuery(InsertNewRecord)
                    CreateNewAutolog(assignID, UserID, 42, "Queued CANCEL to LSP:" & stationCode, Now)
                End If
            Next
            If StationCodesToLocate.Count > 0 Then
                Dim UpdateAssignmentSQL As String = "Update tbCompletions_Assignments Set CurrentLocatorID = 0, LocateStatusID=28 where AssignmentID = " & Assignment.GetFieldValue("AssignmentID")
                cnn.ExecuteNonQuery(UpdateAssignmentSQL)
                UpdateAssignmentSQL = "Update tbCompletions_Primary Set Archived = 1 where AssignmentID = " & Assignment.GetFieldValue("AssignmentID")
                cnn.ExecuteNonQuery(UpdateAssignmentSQL)
            End If
            For Each stationCode As String In StationCodesToLocate
                CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, 43, stationCode & " Assigned By " & UserName, Now)
                Dim dt As DataTable = cnnServerConnection.SelectTable("Select isEmail,EmailAddress,UtilityID,BillingCategoryID from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where PolygonCode=" & SqlText(stationCode))
                Dim isEmail As Boolean = dt.Rows.Item(0).Item("isEmail")
                Dim emailAddress As String = ""
                If Not IsDBNull(dt.Rows.Item(0).Item("EmailAddress")) Then
                    emailAddress = dt.Rows.Item(0).Item("EmailAddress")
                End If
                Dim UtilityID As Integer = dt.Rows.Item(0).Item("UtilityID")
                Dim BillingCatID As Integer = dt.Rows.Item(0).Item("BillingCategoryID")

                If Not isEmail Then
                    Dim UpdateLSPQueueSQL As String = "Insert Into LSP_Queue (RequestNumber, Status,StationCode) Values (" & requestNum & ", 'TO BE LOCATED'," & SqlText(stationCode) & ")"
                    cnn.ExecuteNonQuery(UpdateLSPQueueSQL)

                Else
                    Dim UpdateEmailQueueSQL As String = "Insert Into EmailQueue (PrimaryID,AssignmentID,EmailAddress, StatusID,FormatID,RegionID) Values (" & Primary.GetFieldValue("PrimaryID") & "," & assignID & "," & SqlText(emailAddress) & ",12,2,1)"
                    cnn.ExecuteNonQuery(UpdateEmailQueueSQL)
                End If
                Dim getAuxilByUtilityId As String = "Select AuxiliaryDetailID from tbCompletions_AuxiliaryDetails where PrimaryID=" & Primary.GetFieldValue("PrimaryID") & " and UtilityID=" & UtilityID
                Dim auxilID As Long = cnnServerConnection.SelectScalar(getAuxilByUtilityId)
                Dim updateMarkedIDampsql As String = "update tbCompletions_Billing set FieldValue=1 where AuxiliaryDetailID=" & auxilID & " and UtilityBillingCatID=" & BillingCatID
                cnnServerConnection.ExecuteNonQuery(updateMarkedIDampsql)
                CreateNewAutolog(assignID, UserID, 42, "Queued TO BE LOCATED to LSP:" & stationCode, Now)

            Next
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    Private Shared Function SqlText(ByVal value As String) As String
        Return "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(value, String.Empty)) & "'"
    End Function
    Private Function FindStationCodestoClear(Optional ByVal ClearedBillingITem As Integer = -1) As Collection
        Try
            Dim clearMarkedStationCodeCollection As New Collection
            For Each auxil As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
                Dim UtilityID As Integer = auxil.GetFieldValue("UtilityID")
                Dim billingCollection As Collection = auxil.billingCollection
                Dim getStationCodeByUtilityID As String = "Select ClearIDs,PolygonCode from tbAdmin_LSPSettings inner join tbAdmin_UtilityPolygons using(LSPID) where UtilityID=" & UtilityID
                Dim dt As DataTable = cnnServerConnection.SelectTable(getStationCodeByUtilityID)
                Dim StationCode As String = ""
                Dim clearList As New Collection
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    If Not IsDBNull(dt.Rows.Item(0).Item("PolygonCode")) Then
                        StationCode = dt.Rows.Item(0).Item("PolygonCode")
                    End If
                    If Not IsDBNull(dt.Rows.Item(0).Item("ClearIDs")) Then
                        Dim ClearIDs As String = dt.Rows.Item(0).Item("ClearIDs").ToString
                        Dim singleIDs() As String = ClearIDs.Split(",")
                        For Each ID As String In singleIDs
                            If Not clearList.Contains(ID) Then clearList.Add(ID, ID)
                        Next
                    End If
                End If


                For Each billing As Billing In billingCollection
                    If (clearList.Contains(billing.getBillingCategoryID)) And billing.getValue = 1 Or billing.getBillingCategoryID = ClearedBillingITem Then
                        clearMarkedStationCodeCollection.Add(StationCode)
                    End If

                Next
            Next
            Return clearMarkedStationCodeCollection
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "FindStationCodestoClear: System was unable to complete the operation", "ERROR IN FindStationCodestoClear")
            Return Nothing
        Finally
        End Try
    End Function
    Private Function AddSupplementalDocumentToLocalTable(ByVal AssignmentID As Integer, ByVal DocFileName As String, ByVal DocDesc As String, ByVal isSendable As Boolean, ByVal DocType As Integer) As Boolean
        Try
            Dim dt As DataTable = cnn.SelectTable("SELECT tbCompletions_Documents.FileName, tbCompletions_Documents.DocumentID FROM tbCompletions_Documents where tbCompletions_Documents.FileName ='" & DocFileName & "' AND AssignmentID = " & AssignmentID)
            If dt.Rows.Count = 1 Then
                Dim cmdText As String = "Update tbCompletions_Documents Set bFieldAdded = 1, isSendable = 1 where DocumentID = " & dt.Rows(0)("DocumentID")
                cnn.ExecuteNonQuery(cmdText)
                Return True
            ElseIf dt.Rows.Count > 1 Then
                Dim updatecmdText As String = "Update tbCompletions_Documents Set bFieldAdded = 1, isSendable = 1 where DocumentID = " & dt.Rows(0)("DocumentID")
                cnn.ExecuteNonQuery(updatecmdText)
                Return True
            End If
            Dim maxDocID As Object = cnn.SelectScalar("SELECT Max(DocumentID) as maxID FROM tbCompletions_Documents").result
            Dim NewDocID As Long
            If IsDBNull(maxDocID) Then
                NewDocID = 1
            Else
                NewDocID = maxDocID + 1
            End If
            Dim InsertNewDocumentStatement As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable) values ("
            If isSendable Then
                InsertNewDocumentStatement = InsertNewDocumentStatement & NewDocID & "," & Assignment.GetFieldValue("AssignmentID") & ",'" & cnn.ConvertDateAndTime(Now) & "','" & DocDesc & "','" & DocFileName & "'," & DocType & "," & Assignment.GetFieldValue("RequestNumber") & "," & CInt(1) & ",1)"
            Else
                InsertNewDocumentStatement = InsertNewDocumentStatement & NewDocID & "," & Assignment.GetFieldValue("AssignmentID") & ",'" & cnn.ConvertDateAndTime(Now) & "','" & DocDesc & "','" & DocFileName & "'," & DocType & "," & Assignment.GetFieldValue("RequestNumber") & "," & CInt(1) & ",0)"

            End If
            If cnn.ExecuteNonQuery(InsertNewDocumentStatement) = False Then Throw New Exception(InsertNewDocumentStatement)
            Return True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "frmCompletions.AddSupplementalDocument: System was unable to complete the operation", "ERROR IN frmCompletions.AddSupplementalDocument")
            Return False
        Finally
        End Try
    End Function
    Private Function AddSupplementalDocumentToSever(ByRef docFileName As String, ByRef docFullPath As String, ByVal isSendable As Boolean, Optional ByVal Description As String = "", Optional ByVal DocType As Integer = SupplementalDocType.Supplemental) As Boolean
        Try
            Dim desc As String = String.Empty
            If isSendable Then
                desc = "Completed Locate Document"
            Else
                desc = "Supplemental Document"
            End If
            CreateNewAutolog(Assignment.GetFieldValue("AssignmentID"), UserID, AutologType.AddedDocument, "", Now)
            Dim newDocument As New DBFile
            Dim InsertNewDocumentStatement As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,`CreationDate`,Description, FileName,DocumentTypeID,RequestNumber,bFieldAdded,isSendable,`File`) Values(?ID," & Assignment.GetFieldValue("ID") & ", NULL, """ & desc & """,""" & docFileName & """," & DocType & ", " & Assignment.GetFieldValue("RequestNumber") & " ,False," & isSendable & ",?File)"
            If Not newDocument.StoreFile(docFullPath, InsertNewDocumentStatement, "tbCompletions_Documents") Then Throw New Exception("The document could not be stored on the central server.")
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "AddSupplementalDocumentToSever: System was unable to complete the operation", "ERROR IN AddSupplementalDocumentToSever")
            Return False
        Finally
        End Try
    End Function

End Class
