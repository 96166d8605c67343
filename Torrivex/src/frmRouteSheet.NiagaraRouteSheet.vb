' Builds the Niagara route sheet. It queries billed locate completions for region 17 in the
' selected date range, then folds the ordered result rows into one report row per completion.
' Consecutive query rows that share a PrimaryID, completion time and completing locator form one
' group, which becomes one row of the schema-defined table. The header fields come from the
' group's first row, and the utility columns are filled from every row in the group. A group's row
' gets its totals and is added only when the next group starts or the loop ends, so the query's
' ORDER BY must keep a completion's rows together. Empty cells are zeroed before the table is
' returned.
Imports VelviDex

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the filled table, or Nothing when any step throws. A locatorId of -1 selects every
    ''' locator. addedWhereClause is appended verbatim after the date test, so it must carry its own
    ''' leading space and connector, such as " and ...". excludeAfterHours drops only rows whose
    ''' Type is exactly "A.E.".
    ''' </summary>
    Private Function CreateRouteSheet_Niagria(ByVal locatorId As Integer, Optional ByVal addedWhereClause As String = "", Optional ByVal excludeAfterHours As Boolean = False) As DataTable

        Try
            Dim rSheet As DataTable

            Dim ds As New DataSet
            ' Only the table layout comes from the schema file in the Reports\XSD folder under the
            ' startup path. Table 0 is the one filled and returned, and clearing it guarantees it
            ' holds only rows built here.
            ds.ReadXml(Application.StartupPath & "\Reports\XSD\niagara_schema.xsd")
            ds.Tables(0).Clear()

            Dim sqlString As String = String.Empty
            Dim tempSDate As Date = calStartDate.SelectedDate()
            Dim tempEDate As Date = calEndDate.SelectedDate()
            ' The range is half-open: from midnight of the start date up to, but not including,
            ' midnight of the end date. The end date's own completions are therefore left out, and
            ' equal start and end dates return nothing. Month and day are not zero-padded, so 5
            ' March is written as "-3-5".
            Dim DateCriteria As String = " DateCompleted >= '" & tempSDate.Year & "-" & tempSDate.Month & "-" & tempSDate.Day & "  00:00:00' and DateCompleted < '" & tempEDate.Year & "-" & tempEDate.Month & "-" & tempEDate.Day & "  00:00:00'"
            Dim WhereClause As String = ""
            ' -1 means every locator, keeping only completions that have a completing locator; any
            ' other value restricts the query to that one locator. Both branches keep only
            ' non-zero billing values in region 17.
            If locatorId = -1 Then
                WhereClause = "WHERE tbCompletions_Billing.FieldValue <> 0 and RegionID = 17 and tbCompletions_Primary.CompletingLocatorID is not null and " + DateCriteria
            Else
                WhereClause = "WHERE tbCompletions_Billing.FieldValue <> 0 and RegionID = 17 and tbCompletions_Primary.CompletingLocatorID = " & locatorId & " and " & DateCriteria
            End If

            If addedWhereClause IsNot String.Empty Then WhereClause &= addedWhereClause

            ' The joins link each assignment to its completion, that completion's per-utility
            ' details, each detail's billing value and category, the utility, the completing user
            ' and the excavator, so one result row carries one billing value. Sorting by locator
            ' name, request, PrimaryID and utility puts all rows of a completion next to each
            ' other, which the grouping loop depends on.
            sqlString = " SELECT tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.LocateTypeID, " &
                        "tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " &
                        "tbLogin_Users.UserID, tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " &
                        "tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, " &
                        "tbAdmin_Utilities.UtilityName, tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " &
                        "FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary ON " &
                        "tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) " &
                        "INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " &
                        "INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) " &
                        "INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) " &
                        "ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " +
                        WhereClause +
                        " ORDER BY tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " +
                        "tbCompletions_AuxiliaryDetails.PrimaryID, tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"

            rSheet = cnn.SelectTable(sqlString, True, False)


            ' lRow is the report row being built for the current group, and primID, userID and
            ' complDate hold that group's key. Starting primID at -1 makes the first result row
            ' always open a new group.
            Dim lRow As DataRow = Nothing
            Dim primID As Integer = -1
            Dim userID As Integer = -1
            Dim complDate As Date
            For i As Integer = 0 To rSheet.Rows.Count - 1

                Dim DR As DataRow = rSheet.Rows(i)

                ' A change in any one of the three key values ends the current group. VB's Or
                ' evaluates every comparison rather than stopping at the first true one.
                If DR.Item("PrimaryID") <> primID Or DR.Item("DateCompleted") <> complDate Or DR.Item("CompletingLocatorID") <> userID Then

                    ' lRow is Nothing only before the first group; otherwise the finished group
                    ' gets its totals and is added.
                    If lRow IsNot Nothing Then

                        ' Totals per utility family: Gas_Total is Gas_Main alone; the Hydro, Water
                        ' and Cable totals are main plus service; Phone_Total is Phone_Main. A
                        ' main column still DBNull, because no matching detail row was seen,
                        ' counts as 0. For example, Hydro_Main 2 and Hydro_Service 1 give
                        ' Hydro_Total 3.
                        If Not IsDBNull(lRow("Gas_Main")) Then
                            lRow("Gas_Total") = lRow("Gas_Main")
                        Else
                            lRow("Gas_Total") = 0
                        End If
                        If Not IsDBNull(lRow("Hydro_Main")) Then
                            lRow("Hydro_Total") = lRow("Hydro_Main")
                        Else
                            lRow("Hydro_Total") = 0
                        End If

                        ' Hydro_Service and Water_Service are set to 0 on every new row, so these
                        ' two additions always run. Cable_Service may still be DBNull, and is then
                        ' skipped.
                        If Not IsDBNull(lRow("Hydro_Service")) Then
                            lRow("Hydro_Total") += lRow("Hydro_Service")
                        End If


                        If Not IsDBNull(lRow("Water_Main")) Then
                            lRow("Water_Total") = lRow("Water_Main")
                        Else
                            lRow("Water_Total") = 0
                        End If

                        If Not IsDBNull(lRow("Water_Service")) Then
                            lRow("Water_Total") += lRow("Water_Service")
                        End If

                        If Not IsDBNull(lRow("Cable_Main")) Then
                            lRow("Cable_Total") = lRow("Cable_Main")
                        Else
                            lRow("Cable_Total") = 0
                        End If

                        If Not IsDBNull(lRow("Cable_Service")) Then
                            lRow("Cable_Total") += lRow("Cable_Service")
                        End If

                        If Not IsDBNull(lRow("Phone_Main")) Then
                            lRow("Phone_Total") = lRow("Phone_Main")
                        Else
                            lRow("Phone_Total") = 0
                        End If

                        ' Only a Type of exactly "A.E." is dropped; a suffixed one such as
                        ' "A.E./CXL" is kept. The jump skips the Add but still reaches the code
                        ' that starts the next row.
                        If excludeAfterHours And lRow("Type") = "A.E." Then
                            GoTo skipVoucher
                        End If


                        ds.Tables(0).Rows.Add(lRow)

                    End If
skipVoucher:
                    ' The new row is built from the current result row, which is the first of its
                    ' group, so header fields are taken only from this row. NewRow does not add
                    ' the row to the table, so a row that is skipped never appears in it.
                    lRow = ds.Tables(0).NewRow()
                    lRow("ReportStartDate") = calStartDate.SelectedDate()
                    lRow("ReportEndDate") = calEndDate.SelectedDate()
                    lRow("Hydro_Service") = 0

                    lRow("Municipality") = "Niagara"

                    ' The date and time columns both receive the same full DateCompleted value.
                    lRow("CompletionDate") = DR.Item("DateCompleted")
                    lRow("Time") = DR.Item("DateCompleted")
                    ' The Locator column reads first name, last name and user ID, separated by
                    ' spaces.
                    lRow("Locator") = DR.Item("FirstName") & " " & DR.Item("LastName") & " " & DR.Item("UserID")


                    ' Joining request and PrimaryID keeps rows distinct when one request has
                    ' several completions; for example, request A100 with PrimaryID 7 becomes
                    ' "A100_7".
                    lRow("RequestNumber") = DR.Item("RequestNumber") & "_" & DR.Item("PrimaryID")
                    lRow("Address") = DR.Item("LocateAddress")
                    lRow("Excavator") = DR.Item("ExcavatorName")

                    ' The sub-region lookup replaces the "Niagara" value set above.
                    lRow("Municipality") = GetSubRegion(DR.Item("SubRegionID")) 'subregion

                    ' The hydro and water columns are summed with += below, so they must start at
                    ' 0 for the first addition to have a number to add to.
                    lRow("Hydro_Main") = 0
                    lRow("Hydro_Service") = 0
                    lRow("Hydro_OC") = 0
                    lRow("Hydro_StreetLighting") = 0

                    lRow("Water_Main") = 0
                    lRow("Water_Service") = 0
                    lRow("Water_Box") = 0

                    ' The ID columns are converted to their enums. A DBNull in any of them, or in
                    ' TransmitDate, fails the conversion and sends control to the Catch, so the
                    ' whole method returns Nothing.
                    Dim locateCallType As CallType = DR.Item("CallTypeID")
                    Dim locateStatus As LocateStatusType = DR.Item("LocateStatusID")
                    Dim locateType As LocateType = DR.Item("LocateTypeID")

                    Dim locateTransmitDate As Date = DR.Item("TransmitDate")


                    ' Emergency and sewer-lateral calls are typed by transmit time: "A.E." when
                    ' IsAfterHours says the transmit time is after hours, otherwise "E". Standard
                    ' and planning calls give "S", priorities 0 to 4 give "P", and project work
                    ' gives "PRO".
                    If locateCallType = CallType.Emergency Then
                        Dim afterHours As Boolean = IsAfterHours(locateTransmitDate)
                        If afterHours Then
                            lRow("Type") = "A.E."
                        Else
                            lRow("Type") = "E"
                        End If
                    ElseIf locateCallType = CallType.SewerLateral Then
                        Dim afterHours As Boolean = IsAfterHours(locateTransmitDate)
                        If afterHours Then
                            lRow("Type") = "A.E."
                        Else
                            lRow("Type") = "E"
                        End If
                    ElseIf (locateCallType = CallType.Standard Or locateCallType = CallType.Planning) Then
                        lRow("Type") = "S"
                    ElseIf (locateCallType = CallType.Priority1 Or locateCallType = CallType.Priority2 Or locateCallType = CallType.Priority3 Or locateCallType = CallType.Priority4 Or locateCallType = CallType.Priority0) Then
                        lRow("Type") = "P"
                    ElseIf (locateCallType = CallType.ProjectWork) Then
                        lRow("Type") = "PRO"
                    Else
                        ' Any other call type is shown in a modal message box and the row is
                        ' marked "N/A", so the loop waits until the box is dismissed.
                        MsgBox(locateCallType)
                        lRow("Type") = "N/A"
                    End If


                    ' The suffixes stack on the base type; for example, a cancelled, dig-completed
                    ' emergency becomes "E/CXL/DG".
                    If locateStatus = LocateStatusType.OfficeCancelled Or locateType = LocateType.CANCELLED Then
                        lRow("Type") = lRow("Type") & "/CXL"
                    End If
                    If locateStatus = LocateStatusType.DigCompleted Then
                        lRow("Type") = lRow("Type") & "/DG"
                    End If

                    ' Storing the new group's key means the following rows with the same key add
                    ' to this row instead of starting another.
                    primID = DR.Item("PrimaryID")
                    userID = DR.Item("CompletingLocatorID")
                    complDate = DR.Item("DateCompleted")

                End If


                ' Every result row, including the group's first, writes its billing value into a
                ' column chosen by its utility and billing category. Pairs that are not listed
                ' leave the row unchanged.
                If (DR.Item("UtilityID") = Utilities.EnbridgeGas) Then
                    If DR.Item("UtilityBillingCatID") = BillingCategories.M Then
                        lRow("Gas_Main") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.V) Then
                        lRow("Gas_VT") = DR.Item("FieldValue")
                    End If
                End If

                ' The hydro utilities all add into the shared Hydro_ columns, so a completion
                ' billed by two of them sums both; for example, main values 1 and 2 give
                ' Hydro_Main 3.
                If (DR.Item("UtilityID") = Utilities.StCatharinesHydroElectricCommission) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.P) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.OC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_OC") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.STREET) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_StreetLighting") += DR.Item("FieldValue")
                    End If
                End If
                If (DR.Item("UtilityID") = Utilities.NiagaraFallsHydro) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.P) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.OC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_OC") += DR.Item("FieldValue")
                    End If
                End If
                If (DR.Item("UtilityID") = Utilities.WellandHydro) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.P) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.OC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_OC") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.STREET) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_StreetLighting") += DR.Item("FieldValue")
                    End If
                End If

                ' These columns are assigned, not added, so if a group has two rows for the same
                ' utility and category, the later one in query order wins.
                If (DR.Item("UtilityID") = Utilities.TownofNOTL) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.FC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("ToNOTL_FC") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.M) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("ToNOTL_Main") = DR.Item("FieldValue")
                    End If
                End If

                If (DR.Item("UtilityID") = Utilities.CityOfThorold) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.FC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("CityThorold_FC") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.STREET) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("CityThorold_Street") = DR.Item("FieldValue")
                    End If
                End If

                If (DR.Item("UtilityID") = Utilities.HydroNOTL) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.P) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.OC) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Hydro_OC") += DR.Item("FieldValue")
                    End If
                End If

                ' Without an IsDBNull test, a DBNull FieldValue is copied as is and later set to 0
                ' by the final pass.
                If (DR.Item("UtilityID") = Utilities.EnbridgePipeline) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) Then
                        lRow("Pipeline_Main") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.FC) Then
                        lRow("Pipeline_FC") = DR.Item("FieldValue")
                    End If
                End If

                If (DR.Item("UtilityID") = Utilities.NRBN) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) Then
                        lRow("NRBN_Main") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.FC) Then
                        lRow("NRBN_OC") = DR.Item("FieldValue")
                    End If
                End If

                ' Both water utilities add into the shared Water_ columns, which start at 0 on
                ' each new row.
                If (DR.Item("UtilityID") = Utilities.StCatharinesCityWatersDepartment) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.CB) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Box") += DR.Item("FieldValue")
                    End If
                End If
                If (DR.Item("UtilityID") = Utilities.PelhamWater) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Main") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Service") += DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.CB) And Not IsDBNull(DR.Item("FieldValue")) Then
                        lRow("Water_Box") += DR.Item("FieldValue")
                    End If
                End If

                ' Only the main category is kept for this utility, and it alone feeds Phone_Total.
                If (DR.Item("UtilityID") = Utilities.BellCanada) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) Then
                        lRow("Phone_Main") = DR.Item("FieldValue")
                    End If
                End If

                If (DR.Item("UtilityID") = Utilities.NiagaraWasteWaterManagement) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) Then
                        lRow("NWM_Main") = DR.Item("FieldValue")
                    End If
                End If

                ' Cable_Main and Cable_Service feed Cable_Total; Cable_Clear is not part of any
                ' total.
                If (DR.Item("UtilityID") = Utilities.Cogeco) Then
                    If (DR.Item("UtilityBillingCatID") = BillingCategories.M) Then
                        lRow("Cable_Main") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.S) Then
                        lRow("Cable_Service") = DR.Item("FieldValue")
                    ElseIf (DR.Item("UtilityBillingCatID") = BillingCategories.OC) Then
                        lRow("Cable_Clear") = DR.Item("FieldValue")
                    End If
                End If


            Next
            ' The loop closes a group only when the next one starts, so the last group is finished
            ' here in the same way. With no result rows, lRow stays Nothing and the empty table is
            ' returned.
            If lRow IsNot Nothing Then

                If Not IsDBNull(lRow("Gas_Main")) Then
                    lRow("Gas_Total") = lRow("Gas_Main")
                Else
                    lRow("Gas_Total") = 0
                End If
                If Not IsDBNull(lRow("Hydro_Main")) Then
                    lRow("Hydro_Total") = lRow("Hydro_Main")
                Else
                    lRow("Hydro_Total") = 0
                End If

                If Not IsDBNull(lRow("Hydro_Service")) Then
                    lRow("Hydro_Total") += lRow("Hydro_Service")
                End If

                If Not IsDBNull(lRow("Water_Main")) Then
                    lRow("Water_Total") = lRow("Water_Main")
                Else
                    lRow("Water_Total") = 0
                End If
                If Not IsDBNull(lRow("Water_Service")) Then
                    lRow("Water_Total") += lRow("Water_Service")
                End If

                If Not IsDBNull(lRow("Cable_Main")) Then
                    lRow("Cable_Total") = lRow("Cable_Main")
                Else
                    lRow("Cable_Total") = 0
                End If
                If Not IsDBNull(lRow("Cable_Service")) Then
                    lRow("Cable_Total") += lRow("Cable_Service")
                End If

                If Not IsDBNull(lRow("Phone_Main")) Then
                    lRow("Phone_Total") = lRow("Phone_Main")
                Else
                    lRow("Phone_Total") = 0
                End If

                ' The jump to cleanUp leaves the last row out of the table when its Type is
                ' exactly "A.E.".
                If excludeAfterHours And lRow("Type") = "A.E." Then
                    GoTo cleanUp
                End If

                ds.Tables(0).Rows.Add(lRow)

            End If
cleanUp:

            ' Every cell still DBNull in the added rows, such as utility columns a completion
            ' never billed, is set to 0, in every column of the schema.
            For Each r As DataRow In ds.Tables(0).Rows
                For Each c As DataColumn In ds.Tables(0).Columns
                    If (IsDBNull(r(c.ColumnName))) Then
                        r(c.ColumnName) = 0
                    End If
                Next
            Next

            ' Callers get the schema table itself, which still belongs to the local DataSet.
            Return ds.Tables(0)

        Catch ex As Exception
            ' Failures are reported only when the debug mode asks for it and are otherwise silent.
            ' Either way the caller receives Nothing and must check for it.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateRouteSheet_SpecificLocator: System was unable to complete the operation", "ERROR IN CreateRouteSheet_SpecificLocator")
            Return Nothing
        End Try

    End Function

End Class
