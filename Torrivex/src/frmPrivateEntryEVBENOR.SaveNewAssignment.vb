' Saves a newly entered private locate as one row in tbCompletions_Assignments and runs the
' follow-up steps the new row needs. SaveNewAssignment reads the form's combo boxes, radio
' buttons, date boxes and text fields. It looks up a polygon code and, depending on settings, a
' map reference, then inserts the row with named parameters. The returned row ID drives the later
' steps: a generated request number, the work-requested flags in button mode, the polygon link,
' upload processing, billing and an autolog entry. The function returns True only when all of
' these finish.
Imports VelviDex.SqlTools
Imports System.Data.SQLite
Imports VelviDex.CodeConstructionTools
Imports Torrivex.modGV
Imports VelviDex.SpreadSheetTools
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VelviDex.WordTools
Imports UDraw.UE
Imports UDraw
Imports VelviDex.mPrinterSetup
Imports System.Data.OleDb

Partial Friend Class frmPrivateEntryEVBENOR
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    ''' <summary>
    ''' Returns False in three cases: the polygon lookup returns no table, the insert yields an ID
    ''' of zero or less, or any exception is thrown. Steps that already ran, including the insert,
    ''' are not undone when a later step fails.
    ''' </summary>
    Private Function SaveNewAssignment() As Boolean

        Try
            ' Each combo must have a selection. CType of an empty SelectedItem gives Nothing, and
            ' reading .ID then throws, so the save ends in the Catch and returns False.
            Dim CustomerID As String = String.Empty
            Dim CustomerItem As ComboItem = New ComboItem
            CustomerItem = CType(cbCustomerID.SelectedItem, ComboItem)
            CustomerID = CustomerItem.ID

            Dim ExcavatorID As String = String.Empty
            Dim ExcavatorItem As ComboItem = New ComboItem
            ExcavatorItem = CType(cbExcavatorID.SelectedItem, ComboItem)
            ExcavatorID = ExcavatorItem.ID

            Dim RegionID As String = String.Empty
            Dim RegionName As String = String.Empty
            Dim RegionItem As ComboItem = New ComboItem
            RegionItem = CType(cbRegion.SelectedItem, ComboItem)
            RegionID = RegionItem.ID
            RegionName = RegionItem.name

            Dim SubRegionID As String = String.Empty
            Dim LocateSubRegionName As String = String.Empty
            Dim SubRegionItem As ComboItem = New ComboItem
            SubRegionItem = CType(cbSubRegion.SelectedItem, ComboItem)
            SubRegionID = SubRegionItem.ID
            LocateSubRegionName = SubRegionItem.name

            Dim InsertSQL As String

            Dim MapReference As String = String.Empty

            Dim TypeToCall As modGV.CallType
            Dim PrimaryReportTypeID As Integer
            Dim AuxiliaryReportTypeID As Integer

            Dim Values As Dictionary(Of String, String)

            Dim utilityItem As ComboItem

            Dim PolygonCode As String

            PolygonCode = ""

            ' In button mode every private job gets the fixed polygon code PRIVATE. Otherwise the
            ' code comes from the selected utility.
            If (modGV.Settings.ContainsKey(SettingsType.PrivateLocateJobTypeByButton)) AndAlso (modGV.Settings.Item(SettingsType.PrivateLocateJobTypeByButton) = 1) Then
                PolygonCode = "PRIVATE"
            Else

                utilityItem = CType(UtilityComboBox.SelectedItem, ComboItem)

                Dim sqlQuery As String = "select PolygonCode from tbAdmin_UtilityPolygons where UtilityID=" & utilityItem.ID
                Dim DT As DataTable


                ' The utility ID is appended straight into the SQL text. A Nothing table stops the
                ' save, but an empty table does not, and PolygonCode then stays "".
                DT = cnn.SelectTable(sqlQuery, True, False)
                If DT Is Nothing Then
                    Return False
                End If

                ' Each row overwrites PolygonCode, so if the utility has several polygons, the
                ' last row returned is the one kept.
                For Each row As DataRow In DT.Rows

                    utilityItem = New ComboItem
                    PolygonCode = row.Item("PolygonCode")

                Next

            End If


            ' If neither radio button is checked, TypeToCall and both report IDs keep their
            ' default of 0, and 0 is what gets inserted.
            If rbEVBENORLocate.Checked Then
                TypeToCall = modGV.CallType.PrivateCall
                PrimaryReportTypeID = 9
                AuxiliaryReportTypeID = 14
            ElseIf rbBellSurvey.Checked Then

                ' use sanitary work report for all types of sewer laterals, includling bell survey
                TypeToCall = modGV.CallType.SewerLateral
                PrimaryReportTypeID = 8 'sewer laterals
                AuxiliaryReportTypeID = 15
            End If

            ' A blank date box gives Nothing, so the column receives no date. Text that CDate
            ' cannot parse throws and ends the save with False.
            Dim AppointmentDateString As String
            AppointmentDateString = Nothing
            If (Not String.IsNullOrEmpty(AppointmentDate.Text.Trim())) Then
                AppointmentDateString = cnnServerConnection.ConvertDateAndTime(CDate(AppointmentDate.Text))
            End If


            Dim ExcavationDateString As String
            ExcavationDateString = Nothing
            If (Not String.IsNullOrEmpty(ExcavationDate.Text.Trim())) Then
                ExcavationDateString = cnnServerConnection.ConvertDateAndTime(CDate(ExcavationDate.Text))
            End If


            Dim CallDateString As String
            CallDateString = Nothing
            If (Not String.IsNullOrEmpty(CallDate.Text.Trim())) Then
                CallDateString = cnnServerConnection.ConvertDateAndTime(CDate(CallDate.Text))
            End If


            ' The map reference is looked up only when this setting is 1, and otherwise stays
            ' empty (the column takes no NULL). Any failure in the lookup leaves it empty instead of stopping the save.
            If modGV.Settings.ContainsKey(SettingsType.PrivateMapReferenceSource) AndAlso (modGV.Settings.Item(SettingsType.PrivateMapReferenceSource) = 1) Then
                Try
                    Dim areaCode As ComboItem
                    areaCode = CType(cbTerritory.SelectedItem, ComboItem)

                    MapReference = CType(cnn.SelectScalar("select NNX From DispatchNNX Where AreaID = " & areaCode.ID & " Limit 1", True, False), String)
                Catch ex As Exception
                    MapReference = String.Empty
                End Try
            End If

            ' The Integer 0 is stored as the string "0". That value marks "no manual number" for
            ' the update after the insert, so a typed 0 is treated the same way.
            Dim RequestNumberSwap As String = 0
            If ManualRequestNumber.Text <> "" Then
                RequestNumberSwap = ManualRequestNumber.Text
            End If

            ' prepInputs runs before the parameter list is built, so AlternateNumber, MeetAreaID
            ' and UpdateOf are read after it has run.
            Call prepInputs()

            InsertSQL = "INSERT INTO tbCompletions_Assignments (AssignmentType, RequestNumber, CurrentLocatorID, CallTypeID," & _
                "LocateTypeID, LocateStatusID,RequesterTypeID, RegionID, SubRegionID, LocateSubRegionName, LocateSubDivision, " & _
                "StartHouseNumber, ProjectNum, PONum, JobNumber, CostCode, Cyvivo, Mileage, LocateAddress,LocateCrossStreet, " & _
                " TypeOfWork,WorkDoneFor,ExtentOfWork,CustomerID, ExcavatorID, CallerName, AlternateContact,bPublicProperty, " & _
                "bPrivateProperty, bAreaNotMarked, bMarkandFax, bSiteMeetRequired,bDirectionalDrilling,bPremarked,bMachineDig,bHandDig," & _
                "PhoneNumber, PhoneExtension, AlternativeNumber,FaxNumber,email, MeetLocation, AppointmentArea,Remarks,EntryDate, CallDate, " & _
                "TransmitDate, OriginalExcavationDate, ExcavationDate, AppointmentDate, PrimaryReportTypeID,AuxiliaryReportTypeID," & _
                "MapReference,UpdateOf) VALUES  (@AssignmentType, @RequestNumber, @CurrentLocatorID, @CallTypeID,@LocateTypeID, @LocateStatusID," & _
                "@RequesterTypeID, @RegionID, @SubRegionID, @LocateSubRegionName, @LocateSubDivision, @StartHouseNumber, @ProjectNum, @PONum," & _
                " @JobNumber, @CostCode, @Cyvivo, @Mileage, @LocateAddress,@LocateCrossStreet,  @TypeOfWork,@WorkDoneFor,@ExtentOfWork," & _
                "@CustomerID, @ExcavatorID, @CallerName, @AlternateContact,@bPublicProperty, @bPrivateProperty, @bAreaNotMarked, @bMarkandFax, @bSiteMeetRequired," & _
                "@bDirectionalDrilling,@bPremarked,@bMachineDig,@bHandDig,@PhoneNumber, @PhoneExtension, @AlternativeNumber,@FaxNumber,@email, @MeetLocation," & _
                " @AppointmentArea,@Remarks,@EntryDate, @CallDate, @TransmitDate, @OriginalExcavationDate, @ExcavationDate, @AppointmentDate," & _
                " @PrimaryReportTypeID,@AuxiliaryReportTypeID,@MapReference,@UpdateOf)"

            ' Each key must match a placeholder in InsertSQL, and each key may be added only once.
            ' Dictionary.Add throws on a duplicate key, and that ends the save.
            Values = New Dictionary(Of String, String)

            ' The enum value is stored as its integer text, so AssignmentType gets the number
            ' behind CallOrigin.New_Request.
            Values.Add("@AssignmentType", CStr(CInt(modGV.CallOrigin.New_Request)))
            Values.Add("@RequestNumber", RequestNumberSwap)
            Values.Add("@CurrentLocatorID", CStr(0))
            Values.Add("@CallTypeID", CStr(CInt(TypeToCall)))
            Values.Add("@LocateTypeID", CStr(12)) 'Private
            Values.Add("@LocateStatusID", CStr(14)) 'Completed
            Values.Add("@RequesterTypeID", CStr(4))
            Values.Add("@RegionID", RegionID)
            Values.Add("@SubRegionID", SubRegionID)
            Values.Add("@LocateSubRegionName", LocateSubRegionName)
            Values.Add("@LocateSubDivision", LocateSubDivision.Text)
            ' The StartHouseNumber column is filled from the LocateAddress box, and the
            ' LocateAddress column is filled from StreetName.
            Values.Add("@StartHouseNumber", LocateAddress.Text)
            Values.Add("@ProjectNum", ProjectNum.Text)
            Values.Add("@PONum", PONum.Text)
            Values.Add("@JobNumber", JobNum.Text)
            Values.Add("@CostCode", CostCodeNum.Text)
            Values.Add("@Cyvivo", IxnolixNum.Text)
            Values.Add("@Mileage", txtMileage.Text)
            Values.Add("@LocateAddress", StreetName.Text)
            Values.Add("@LocateCrossStreet", txtCrossRoad.Text)
            Values.Add("@TypeOfWork", Typeofwork.Text)
            Values.Add("@WorkDoneFor", WorkDoneFor.Text)
            Values.Add("@ExtentOfWork", ExtentOfWork.Text)
            Values.Add("@CustomerID", CustomerID)
            Values.Add("@ExcavatorID", ExcavatorID)
            Values.Add("@CallerName", CallerName.Text)
            Values.Add("@AlternateContact", AlternateContact.Text)
            ' Convert.ToByte turns a checked box into 1 and an unchecked box into 0. The Byte
            ' becomes the string "1" or "0" when it is added.
            Values.Add("@bPublicProperty", Convert.ToByte(bPublicProperty.Checked))
            Values.Add("@bPrivateProperty", Convert.ToByte(bPrivateProperty.Checked))
            Values.Add("@bAreaNotMarked", Convert.ToByte(bAreaNotMarked.Checked))
            Values.Add("@bMarkandFax", Convert.ToByte(bMarkandFax.Checked))
            Values.Add("@bSiteMeetRequired", Convert.ToByte(bSiteMeetRequired.Checked))
            Values.Add("@bDirectionalDrilling", Convert.ToByte(bDirectionalDrilling.Checked))
            Values.Add("@bPremarked", Convert.ToByte(bPreMarked.Checked))
            Values.Add("@bMachineDig", Convert.ToByte(bMachineDig.Checked))
            Values.Add("@bHandDig", Convert.ToByte(bHandDig.Checked))
            ' Spaces are stripped from the phone fields, so "555 1234" is stored as "5551234". The
            ' fax number is stored as typed.
            Values.Add("@PhoneNumber", PhoneNumber.Text.Replace(" ", ""))
            Values.Add("@PhoneExtension", PhoneExtension.Text.Replace(" ", ""))
            Values.Add("@AlternativeNumber", AlternateNumber)
            Values.Add("@FaxNumber", FaxNumber.Text)
            Values.Add("@email", Email.Text)
            Values.Add("@MeetLocation", MeetLocation.Text)
            Values.Add("@AppointmentArea", CStr(MeetAreaID))
            Values.Add("@Remarks", Remarks.Text)
            Values.Add("@EntryDate", cnnServerConnection.ConvertDateAndTime(Now))
            ' TransmitDate is given the same value as CallDate, and both are Nothing when the call
            ' date box is blank.
            Values.Add("@CallDate", CallDateString)
            Values.Add("@TransmitDate", CallDateString)
            ' OriginalExcavationDate and ExcavationDate receive the same value, and both are
            ' Nothing when no excavation date was entered.
            Values.Add("@OriginalExcavationDate", IIf(String.IsNullOrEmpty(ExcavationDateString), Nothing, cnnServerConnection.ConvertDateAndTime(CDate(ExcavationDateString))))
            Values.Add("@ExcavationDate", IIf(String.IsNullOrEmpty(ExcavationDateString), Nothing, cnnServerConnection.ConvertDateAndTime(CDate(ExcavationDateString))))
            Values.Add("@AppointmentDate", IIf(String.IsNullOrEmpty(AppointmentDateString), Nothing, AppointmentDateString))
            Values.Add("@PrimaryReportTypeID", CStr(PrimaryReportTypeID))
            Values.Add("@AuxiliaryReportTypeID", CStr(AuxiliaryReportTypeID))
            Values.Add("@MapReference", MapReference)
            Values.Add("@UpdateOf", UpdateOf)


            ' The result is used below as the new row's AssignmentID. Zero or less stops the save
            ' before any follow-up step runs.
            Dim NewID As Integer = cnnServerConnection.ExecuteParameterizedNonQuery(InsertSQL, Values, True)
            If NewID <= 0 Then Return False

            ' When no manual number was given, the request number becomes 3 followed by the new
            ' ID. For example, ID 57 gives RequestNumber 357.
            If RequestNumberSwap = "0" Then
                Dim tmpSqlUpdate As String = "update tbCompletions_Assignments Set RequestNumber=3" & NewID &
                    " WHERE tbCompletions_Assignments.AssignmentID=" & NewID
                cnnServerConnection.ExecuteNonQuery(tmpSqlUpdate)

            End If


            Dim tmpSql As String

            ' The work-requested and output flags are written only in button mode, and
            ' SubRequestNumber is set to the new ID in that same statement. CInt on a Boolean
            ' gives -1 for checked and 0 for unchecked, so these columns hold -1 or 0, not the 1
            ' or 0 used by the insert.
            If (modGV.Settings.ContainsKey(SettingsType.PrivateLocateJobTypeByButton)) AndAlso (modGV.Settings.Item(SettingsType.PrivateLocateJobTypeByButton) = 1) Then

                'Save work Requested Checkboxes

                tmpSql = "update tbCompletions_Assignments Set" _
                    & " bServiceReq_PowerSweep=" & CInt(chkSTDLocate.Checked) _
                    & ",bServiceReq_EMLocateMap=" & CInt(chkInvert.Checked) 'inversion 
                ' Each checkbox writes to the column named here, even where the two names differ.
                ' For example, chkGPR sets bServiceReq_GPS and chkConcrete sets bServiceReq_GPR.
                tmpSql &= ",bServiceReq_GPS=" & CInt(chkGPR.Checked) _
                    & ",bServiceReq_GPR=" & CInt(chkConcrete.Checked) _
                    & ",bServiceReq_CameraInspect=" & CInt(chkCamera.Checked) _
                    & ",bServiceReq_SondeLocate=" & CInt(chkSonde.Checked) _
                    & ",bServiceReq_InspectMeasure=" & CInt(chkFault.Checked) _
                    & ",bServiceReq_FaultLocate=" & CInt(chkOther.Checked)

                ' The output flags follow the same rule: chkMarkOnly sets bOutput_PaintAndFlag and
                ' chkOtherOutput sets bOutput_CADFile.
                tmpSql &= ",bOutput_PaintAndFlag=" & CInt(chkMarkOnly.Checked) _
                    & ",bOutput_ElectronicSketch=" & CInt(chkMarkSketch.Checked) _
                    & ",bOutput_MarkedUpDrawing=" & CInt(chkCADupdate.Checked) _
                    & ",bOutput_CADFile=" & CInt(chkOtherOutput.Checked)

                tmpSql &= ",SubRequestNumber=" & NewID _
                    & " where AssignmentID=" & NewID

                cnnServerConnection.ExecuteNonQuery(tmpSql)
            End If

            ' The polygon code found earlier is attached to the new row. In the utility path, this
            ' can be "" when the utility had no polygon rows.
            Call UpdatePolygon(NewID, PolygonCode)

            ' Upload processing runs for every new assignment, before billing. Billing is saved
            ' only when the form is open as the billing log.
            Call modUpload.ProcessNewAssignments(NewID)
            If PrivatesFormType = PrivateForms.BillingLog Then

                Call SaveBilling(NewID)

            End If


            ' The autolog entry is written last, so it is recorded only when every earlier step
            ' finished without an exception.
            Call CreateNewAutolog(NewID, UserID, AutoLogTypes.PrivateCreated, "Private Created", Now(), False)
            Return True
        Catch ex As Exception
            ' An error is reported only in reportError debug mode. In any other mode the failure
            ' is silent and the caller sees only False.
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "frmPrivateEntry.SaveNewAssignment: System was unable to complete the operation", "ERROR IN frmPrivateEntry.SaveNewAssignment")
            End If
            Return False
        Finally
        End Try

    End Function


End Class
