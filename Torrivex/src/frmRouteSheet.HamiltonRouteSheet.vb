' Builds the table behind the Hamilton route sheet. It queries billed completions for the date
' range picked on the form's two calendars, optionally narrowed to one locator and by an extra
' filter, and collapses them so that each completion key (PrimaryID, DateCompleted and
' CompletingLocatorID) becomes one output row holding per-utility billing columns. The output
' table's shape comes from an XSD file read into a DataSet. The loop keeps one pending row, fills
' its utility columns from each source row, and commits it with computed totals whenever the key
' changes; the last pending row is committed the same way after the loop. Cells left empty are
' then set to 0, except Time, and the table is returned, or Nothing if anything throws.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Torrivex.modGV

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Create Route Sheet"
    ''' <summary>
    ''' Returns the filled route-sheet table, or Nothing on any exception. locatorId of -1 selects
    ''' every locator. addedWhereClause is appended raw to the WHERE text. When excludeAfterHours is
    ''' True, rows whose Type is exactly "A.E." are left out. The date window includes the start
    ''' date from midnight and stops at midnight of the end date, so the end date's own completions
    ''' are left out: a start on the 1st and an end on the 5th covers completions from the 1st
    ''' through the 4th.
    ''' </summary>
    Private Function CreateRouteSheet_Hamilton(ByVal locatorId As Integer, Optional ByVal addedWhereClause As String = "", Optional ByVal excludeAfterHours As Boolean = False) As System.Data.DataTable


        Dim oDT As DataTable, oDR As DataRow, oDRSource As DataRow
        Dim strSQL As String, strWC As String, strWC2 As String
        Dim ds As DataSet
        ' lastPrimary, lastCompletingLocatorID and lastDateCompleted hold the key of the pending
        ' output row; a source row with any different part of this key starts a new output row.
        Dim j As Integer, lastPrimary As Integer = -1, lastCompletingLocatorID As Integer = -1, lastDateCompleted As DateTime
        Dim enCallType As CallType, enLocateStatus As LocateStatusType, enLocateType As LocateType, dtTransmitDate As DateTime
        Dim afterHours As Boolean, afterHours2 As Boolean
        Try
            ds = New DataSet
            ' Reading the schema gives ds.Tables(0) the columns the report expects; Clear then
            ' empties it so only rows built below are returned.
            ds.ReadXml(Application.StartupPath & "\Reports\XSD\hamilton_schema.xsd")
            ds.Tables(0).Clear()
            strSQL = String.Empty
            Dim dtmDateFrom As DateTime = calStartDate.SelectedDate()
            Dim dtmDateTo As DateTime = calEndDate.SelectedDate()

            ' Month and day are written without zero padding and joined with two spaces before the
            ' time, so the text depends on the database accepting that date format.
            strWC = " DateCompleted >= '" & dtmDateFrom.Year & "-" & dtmDateFrom.Month & "-" & dtmDateFrom.Day & "  00:00:00' and DateCompleted < '" & dtmDateTo.Year & "-" & dtmDateTo.Month & "-" & dtmDateTo.Day & "  00:00:00'"


            ' With -1 the filter only demands that a completing locator is set; otherwise it keeps
            ' one locator's completions. In both cases billing rows with a zero FieldValue and
            ' rows in region 17 are dropped.
            If (locatorId = -1) Then
                strWC2 = " WHERE tbCompletions_Billing.FieldValue <> 0 and RegionID <> 17 and tbCompletions_Primary.CompletingLocatorID is not null and " & strWC
            Else
                strWC2 = " WHERE tbCompletions_Billing.FieldValue <> 0 and RegionID <> 17 and tbCompletions_Primary.CompletingLocatorID = " & locatorId & " and " & strWC
            End If


            ' The extra clause follows the date condition after a single space, so it must start
            ' with its own connector, for example "and ...".
            If addedWhereClause <> "" Then
                strWC2 &= " " & addedWhereClause
            End If

            ' All joins are inner, so a completion lacking a billing row, billing category,
            ' utility, login user or excavator match does not appear. The ORDER BY puts rows with
            ' the same completion date and locator together and then sorts by request, PrimaryID
            ' and utility, which the key-change grouping below relies on.
            strSQL = "SELECT tbCompletions_Assignments.LocateTypeID, tbCompletions_Assignments.LocateStatusID, tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.TransmitDate, tbCompletions_Assignments.CallTypeID, tbCompletions_Assignments.SubRegionID, tbCompletions_Primary.CompletingLocatorID, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Assignments.SubRegionID, tbCompletions_Billing.FieldValue, tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                    "FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                    strWC2 & " " & _
                    "ORDER BY tbCompletions_Primary.DateCompleted, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"

            oDT = cnn.SelectTable(strSQL, True, False)
            ' Nothing here means there is no pending row yet, so the first key change commits
            ' nothing.
            oDR = Nothing
            'reset these values with every run...
            lastPrimary = -1 : lastCompletingLocatorID = -1 : lastDateCompleted = Nothing


            For j = 0 To oDT.Rows.Count - 1
                'add last active row
                oDRSource = oDT.Rows(j)
                ' On the first source row the stored key is -1, -1 and the default DateTime, so it
                ' always starts a new row. All three comparisons are evaluated, because Or does
                ' not short-circuit.
                If oDRSource("PrimaryID") <> lastPrimary Or oDRSource("DateCompleted") <> lastDateCompleted Or oDRSource("CompletingLocatorID") <> lastCompletingLocatorID Then
                    ' Commits the pending row before starting the next one. The same totals are
                    ' computed here as after the loop.
                    If Not oDR Is Nothing Then
                        'Set total amounts
                        If Not IsDBNull(oDR("UnionGas_Main")) Then
                            ' Each Total is Main, or 0 when Main is empty, plus Service when
                            ' Service is present. For example, Main 12.5 and Service 3 give 15.5,
                            ' and an empty Main with Service 3 gives 3.
                            oDR("UnionGas_Total") = oDR("UnionGas_Main")
                        Else
                            oDR("UnionGas_Total") = 0
                        End If

                        If Not IsDBNull(oDR("UnionGas_Service")) Then
                            oDR("UnionGas_Total") = oDR("UnionGas_Total") + oDR("UnionGas_Service")
                        End If

                        If Not IsDBNull(oDR("Blink_Main")) Then
                            oDR("Blink_Total") = oDR("Blink_Main")
                        Else
                            oDR("Blink_Total") = 0
                        End If

                        If Not IsDBNull(oDR("Blink_Service")) Then
                            oDR("Blink_Total") = oDR("Blink_Total") + oDR("Blink_Service")
                        End If

                        If Not IsDBNull(oDR("MiltonHydro_Main")) Then
                            oDR("MiltonHydro_Total") = oDR("MiltonHydro_Main")
                        Else
                            oDR("MiltonHydro_Total") = 0
                        End If

                        If Not IsDBNull(oDR("MiltonHydro_Service")) Then
                            oDR("MiltonHydro_Total") = oDR("MiltonHydro_Total") + oDR("MiltonHydro_Service")
                        End If

                        If Not IsDBNull(oDR("BurlingtonHydro_Main")) Then
                            oDR("BurlingtonHydro_Total") = oDR("BurlingtonHydro_Main")
                        Else
                            oDR("BurlingtonHydro_Total") = 0
                        End If

                        If Not IsDBNull(oDR("BurlingtonHydro_Service")) Then
                            oDR("BurlingtonHydro_Total") = oDR("BurlingtonHydro_Total") + oDR("BurlingtonHydro_Service")
                        End If

                        If Not IsDBNull(oDR("HamiltonHydro_Main")) Then
                            oDR("HamiltonHydro_Total") = oDR("HamiltonHydro_Main")
                        Else
                            oDR("HamiltonHydro_Total") = 0
                        End If

                        If Not IsDBNull(oDR("HamiltonHydro_Service")) Then
                            oDR("HamiltonHydro_Total") = oDR("HamiltonHydro_Total") + oDR("HamiltonHydro_Service")
                        End If

                        ' Phone and BellAliant have no service column, so their totals are just
                        ' the main value or 0.
                        If Not IsDBNull(oDR("Phone_Main")) Then
                            oDR("Phone_Total") = oDR("Phone_Main")
                        Else
                            oDR("Phone_Total") = 0
                        End If

                        If Not IsDBNull(oDR("BellAliant_Main")) Then
                            oDR("BellAliant_Total") = oDR("BellAliant_Main")
                        Else
                            oDR("BellAliant_Total") = 0
                        End If

                        If Not IsDBNull(oDR("CogecoCable_Main")) Then
                            oDR("CogecoCable_Total") = oDR("CogecoCable_Main")
                        Else
                            oDR("CogecoCable_Total") = 0
                        End If

                        If Not IsDBNull(oDR("CogecoCable_Service")) Then
                            oDR("CogecoCable_Total") = oDR("CogecoCable_Total") + oDR("CogecoCable_Service")
                        End If

                        If Not IsDBNull(oDR("MountainCable_Main")) Then
                            oDR("MountainCable_Total") = oDR("MountainCable_Main")
                        Else
                            oDR("MountainCable_Total") = 0
                        End If

                        If Not IsDBNull(oDR("MountainCable_Service")) Then
                            oDR("MountainCable_Total") = oDR("MountainCable_Total") + oDR("MountainCable_Service")
                        End If
                        'end of total amounts

                        If (excludeAfterHours And (oDR("Type") = "A.E.")) Then
                            'skip
                        Else
                            ' The test compares Type exactly, so suffixed values such as
                            ' "A.E./CXL" or "A.E./DG" are still added even when after-hours rows
                            ' are excluded.
                            ds.Tables(0).Rows.Add(oDR)
                        End If
                    End If

                    ' NewRow only creates a row with the table's schema; it is not in the table
                    ' until Rows.Add.
                    oDR = ds.Tables(0).NewRow
                    ' Both report dates come from the calendars again, so they match the dates
                    ' used to build the query.
                    oDR("ReportStartDate") = calStartDate.SelectedDate()
                    oDR("ReportEndDate") = calEndDate.SelectedDate()

                    ' These two service columns start at 0 because later source rows add to them;
                    ' the other utility columns are plain assignments, so a later row of the same
                    ' category overwrites an earlier one.
                    oDR("MiltonHydro_Service") = 0
                    oDR("HamiltonHydro_Service") = 0
                    ' Time, CompletionDate and DateOfService all carry the completion timestamp of
                    ' the first source row of the group.
                    oDR("Time") = oDRSource("DateCompleted")
                    oDR("Municipality") = "Hamilton"
                    oDR("CompletionDate") = oDRSource("DateCompleted")
                    oDR("DateOfService") = oDRSource("DateCompleted")
                    ' Locator is shown as first name, last name and locator ID separated by
                    ' spaces.
                    oDR("Locator") = oDRSource("FirstName") & " " & oDRSource("LastName") & " " & oDRSource("CompletingLocatorID")
                    ' Request and PrimaryID are joined with a hyphen and a trailing space; request
                    ' 123 with PrimaryID 45 gives "123-45 ".
                    oDR("RequestNumber") = oDRSource("RequestNumber") & "-" & oDRSource("PrimaryID") & " "
                    oDR("Address") = oDRSource("LocateAddress")
                    oDR("Excavator") = oDRSource("ExcavatorName")

                    ' Replaces the fixed "Hamilton" set above with the name GetSubRegion returns
                    ' for the source row's subregion.
                    oDR("Municipality") = GetSubRegion(oDRSource("SubRegionID"))

                    ' The database IDs are cast straight to the enums, so an ID with no named
                    ' member falls to the final Else branch below.
                    enCallType = CType((oDRSource("CallTypeID")), CallType)
                    enLocateStatus = CType((oDRSource("LocateStatusID")), LocateStatusType)
                    enLocateType = CType((oDRSource("LocateTypeID")), LocateType)
                    dtTransmitDate = CType((oDRSource("TransmitDate")), DateTime)

                    ' Emergency calls become "A.E." when IsAfterHours is true for the transmit
                    ' date, and "E" otherwise.
                    If enCallType = CallType.Emergency Then
                        afterHours = IsAfterHours(dtTransmitDate)
                        If afterHours = True Then 'only after hours entries should be populated with A.E. (afterhours)
                            oDR("Type") = "A.E."
                        Else
                            oDR("Type") = "E"
                        End If
                    ElseIf enCallType = CallType.SewerLateral Then
                        'sewer lateral calls are...
                        'same as emergency calls...
                        afterHours2 = IsAfterHours(dtTransmitDate)
                        ' Sewer lateral calls follow the same after-hours rule as emergency calls.
                        If afterHours2 = True Then
                            oDR("Type") = "A.E."
                        Else
                            oDR("Type") = "E"
                        End If
                    ElseIf enCallType = CallType.Standard Or enCallType = CallType.Planning Then
                        oDR("Type") = "S"
                    ElseIf enCallType = CallType.Priority1 Or enCallType = CallType.Priority2 Or enCallType = CallType.Priority3 Or enCallType = CallType.Priority4 Or enCallType = CallType.Priority0 Then
                        oDR("Type") = "P"
                    ElseIf enCallType = CallType.ProjectWork Then
                        oDR("Type") = "PRO"
                    Else
                        ' Any other call type shows its numeric value in a message box, which
                        ' stops the build until it is closed, and is labelled "N/A".
                        MsgBox(enCallType)
                        oDR("Type") = "N/A"
                    End If

                    ' Both suffixes can apply to one row: a cancelled locate type with a
                    ' dig-completed status gives, for example, "S/CXL/DG".
                    If enLocateStatus = LocateStatusType.OfficeCancelled Or enLocateType = LocateType.CANCELLED Then
                        oDR("Type") = oDR("Type") & "/CXL"
                    End If

                    If enLocateStatus = LocateStatusType.DigCompleted Then
                        oDR("Type") = oDR("Type") & "/DG"
                    End If

                    ' Storing the key after the row is set up means later source rows with this
                    ' key only add billing values to it.
                    lastPrimary = CType(oDRSource("PrimaryID"), Integer)
                    lastCompletingLocatorID = CType(oDRSource("CompletingLocatorID"), Integer)
                    lastDateCompleted = CType(oDRSource("DateCompleted"), DateTime)

                End If

                ' Each source row puts its FieldValue into at most one column, chosen by utility
                ' and billing category; combinations not listed here are ignored.
                If oDRSource("UtilityID") = Utilities.UnionGas Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("UnionGas_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        oDR("UnionGas_Service") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.BlinkCommunications Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("Blink_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        oDR("Blink_Service") = oDRSource("FieldValue")
                    End If
                End If

                ' Hamilton and Burlington Hydro take their main value from category P, while the
                ' other utilities use M.
                If oDRSource("UtilityID") = Utilities.HamiltonHydro Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.P Then
                        oDR("HamiltonHydro_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        ' Hamilton Hydro service is summed across source rows: two S rows of 4 and
                        ' 6 give 10. This needs the 0 set when the row was created.
                        oDR("HamiltonHydro_Service") = oDR("HamiltonHydro_Service") + oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.OC Then
                        oDR("HamiltonHydro_Clear") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.STREET Then
                        oDR("HamiltonHydro_StreetLighting") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.BURLINGTONHYDRO Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.P Then
                        oDR("BurlingtonHydro_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        oDR("BurlingtonHydro_Service") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.OC Then
                        oDR("BurlingtonHydro_OC") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.MiltonHydro Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("MiltonHydro_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        ' Milton Hydro service is summed in the same way as Hamilton Hydro
                        ' service.
                        oDR("MiltonHydro_Service") = oDR("MiltonHydro_Service") + oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.STREET Then
                        oDR("MiltonHydro_StreetLighting") = oDRSource("FieldValue")
                    End If
                End If

                ' The pipeline columns and the clear, street lighting and OC columns are not part
                ' of any total here.
                If oDRSource("UtilityID") = Utilities.EnbridgePipeline Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("Pipeline_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.FC Then
                        oDR("Pipeline_FC") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.BellCanada Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("Phone_Main") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.BellAliant Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("BellAliant_Main") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.Cogeco Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("CogecoCable_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        oDR("CogecoCable_Service") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.OC Then
                        oDR("CogecoCable_OfficeClear") = oDRSource("FieldValue")
                    End If
                End If

                If oDRSource("UtilityID") = Utilities.MountainCable Then
                    If oDRSource("UtilityBillingCatID") = BillingCategories.M Then
                        oDR("MountainCable_Main") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.S Then
                        oDR("MountainCable_Service") = oDRSource("FieldValue")
                    ElseIf oDRSource("UtilityBillingCatID") = BillingCategories.OC Then
                        oDR("MountainCable_OC") = oDRSource("FieldValue")
                    End If
                End If

            Next

            'last row
            If Not oDR Is Nothing Then
                'Set total amounts
                If Not IsDBNull(oDR("UnionGas_Main")) Then
                    ' The loop only commits a row when the key changes, so the final group is
                    ' totalled and committed here. The code repeats the in-loop logic and must be
                    ' changed together with it.
                    oDR("UnionGas_Total") = oDR("UnionGas_Main")
                Else
                    oDR("UnionGas_Total") = 0
                End If

                If Not IsDBNull(oDR("UnionGas_Service")) Then
                    oDR("UnionGas_Total") = oDR("UnionGas_Total") + oDR("UnionGas_Service")
                End If

                If Not IsDBNull(oDR("Blink_Main")) Then
                    oDR("Blink_Total") = oDR("Blink_Main")
                Else
                    oDR("Blink_Total") = 0
                End If

                If Not IsDBNull(oDR("Blink_Service")) Then
                    oDR("Blink_Total") = oDR("Blink_Total") + oDR("Blink_Service")
                End If

                If Not IsDBNull(oDR("MiltonHydro_Main")) Then
                    oDR("MiltonHydro_Total") = oDR("MiltonHydro_Main")
                Else
                    oDR("MiltonHydro_Total") = 0
                End If

                If Not IsDBNull(oDR("MiltonHydro_Service")) Then
                    oDR("MiltonHydro_Total") = oDR("MiltonHydro_Total") + oDR("MiltonHydro_Service")
                End If

                If Not IsDBNull(oDR("BurlingtonHydro_Main")) Then
                    oDR("BurlingtonHydro_Total") = oDR("BurlingtonHydro_Main")
                Else
                    oDR("BurlingtonHydro_Total") = 0
                End If

                If Not IsDBNull(oDR("BurlingtonHydro_Service")) Then
                    oDR("BurlingtonHydro_Total") = oDR("BurlingtonHydro_Total") + oDR("BurlingtonHydro_Service")
                End If

                If Not IsDBNull(oDR("HamiltonHydro_Main")) Then
                    oDR("HamiltonHydro_Total") = oDR("HamiltonHydro_Main")
                Else
                    oDR("HamiltonHydro_Total") = 0
                End If

                If Not IsDBNull(oDR("HamiltonHydro_Service")) Then
                    oDR("HamiltonHydro_Total") = oDR("HamiltonHydro_Total") + oDR("HamiltonHydro_Service")
                End If

                If Not IsDBNull(oDR("Phone_Main")) Then
                    oDR("Phone_Total") = oDR("Phone_Main")
                Else
                    oDR("Phone_Total") = 0
                End If

                If Not IsDBNull(oDR("BellAliant_Main")) Then
                    oDR("BellAliant_Total") = oDR("BellAliant_Main")
                Else
                    oDR("BellAliant_Total") = 0
                End If

                If Not IsDBNull(oDR("CogecoCable_Main")) Then
                    oDR("CogecoCable_Total") = oDR("CogecoCable_Main")
                Else
                    oDR("CogecoCable_Total") = 0
                End If

                If Not IsDBNull(oDR("CogecoCable_Service")) Then
                    oDR("CogecoCable_Total") = oDR("CogecoCable_Total") + oDR("CogecoCable_Service")
                End If

                If Not IsDBNull(oDR("MountainCable_Main")) Then
                    oDR("MountainCable_Total") = oDR("MountainCable_Main")
                Else
                    oDR("MountainCable_Total") = 0
                End If

                If Not IsDBNull(oDR("MountainCable_Service")) Then
                    oDR("MountainCable_Total") = oDR("MountainCable_Total") + oDR("MountainCable_Service")
                End If
                'end of total amounts

                If (excludeAfterHours And (oDR("Type") = "A.E.")) Then
                    'skip

                Else
                    ' Same exclusion test as in the loop: only an exact "A.E." is skipped.
                    ds.Tables(0).Rows.Add(oDR)
                End If
            End If

            'check for any blank cells
            For Each rw As DataRow In ds.Tables(0).Rows
                ' This runs after the totals, so it only fills columns that no source row or total
                ' step set, such as pipeline or street lighting values. Time is left empty where
                ' it has no value.
                For Each col As DataColumn In ds.Tables(0).Columns
                    If IsDBNull(rw(col.ColumnName)) And col.ColumnName <> "Time" Then
                        rw(col.ColumnName) = 0
                    End If
                Next
            Next

            ' The returned table is part of ds, the DataSet read from the schema file.
            CreateRouteSheet_Hamilton = ds.Tables(0)

        Catch ex As Exception
            ' The error is reported only when debug mode is reportError; otherwise it is
            ' swallowed, and in both cases the caller gets Nothing and must check for it.
            If (GetDebugMode() = DebugModeTypes.reportError) Then ReportError(ex, "CreateRouteSheet_SpecificLocator: System was unable to complete the operation", "ERROR IN CreateRouteSheet_SpecificLocator")
            CreateRouteSheet_Hamilton = Nothing
        Finally
        End Try

    End Function


#End Region

#Region "Module Code"

#End Region

End Class
