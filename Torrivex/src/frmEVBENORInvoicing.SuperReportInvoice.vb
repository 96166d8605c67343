' Builds an invoicing table of uninvoiced, completed billing rows for the chosen utility IDs and
' writes it to a CSV. One query fetches the ticket rows and a second fetches code rows for the
' same tickets. Rows for the same ticket under one parent code group are folded into one, and the
' code rows are folded the same way to count utilities per ticket. The "Number of Utilities" and
' "On Premise" columns are then filled in, and the file is written. When Save is set, matching
' auxiliary detail rows are flagged so that later runs skip them.
Imports System.IO
Imports VelviDex

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form
#Region "Invoice Forms"

    ''' <summary>
    ''' Returns the combined table, or Nothing when there are no tickets or an exception is caught.
    ''' StartDate, LatesOnly and Completed are not read in this body: only EndDate limits the dates.
    ''' Save picks the CSV name and whether rows get flagged as invoiced. PrivateAddresses adds four
    ''' excavator address columns to the first query.
    ''' </summary>
    Private Function CreateSuperReportInvoice(ByVal Utilities As Collection, ByVal StartDate As Date, ByVal EndDate As Date, Save As Boolean, Optional ByVal LatesOnly As Boolean = False, Optional ByVal Completed As Boolean = True, Optional PrivateAddresses As Boolean = False) As DataTable
        Try

            ' Turns the Utilities collection into a SQL list such as "(3,7,12)". It is reused in
            ' the ticket query and again in the invoicing update, so both work on the same
            ' utilities. Each item must convert to Integer.
            Dim UtilitiesStringBuilder As New System.Text.StringBuilder("(")
            'prepare utilities
            For Each UtilityID As Integer In Utilities
                UtilitiesStringBuilder.Append(UtilityID & ",")
            Next
            ' Drops the trailing comma after the last ID, which assumes Utilities holds at least
            ' one ID.
            UtilitiesStringBuilder.Remove(UtilitiesStringBuilder.Length - 1, 1)
            UtilitiesStringBuilder.Append(")")
            Dim SQLSummary As String = String.Empty
            ' Builds the upper bound only, as year-month-day with no zero padding plus 23:59:59.
            ' The comparison is a strict less-than, so completions up to the last second of
            ' EndDate are included, and that final second itself is not.
            Dim dateCondition = " DateCompleted < '" & EndDate.Year & "-" & EndDate.Month & "-" & EndDate.Day & " 23:59:59'"
            Dim DBTable As DataTable
            ' Both queries have the same joins and WHERE clause. The second adds ExcavatorAddress,
            ' ExcavatorCity, ExcavatorPostalCode and Province after PrimaryID. "On Premise" and
            ' "Number of Utilities" start as placeholder 0 values and are overwritten later.
            ' PrimaryID is selected only to link each row to its code rows.
            If Not PrivateAddresses Then
                SQLSummary = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID " &
                                            "FROM    tbCompletions_Assignments" & " INNER JOIN tbCompletions_Primary " & " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & " INNER JOIN tbCompletions_AuxiliaryDetails" & " ON tbCompletions_Primary.PrimaryID = " & " tbCompletions_AuxiliaryDetails.PrimaryID" & " INNER JOIN tbCompletions_Billing" & " ON " & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & " INNER JOIN tbAdmin_UtilityBillingCategories" & " ON tbCompletions_Billing.UtilityBillingCatID = " & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID" & " INNER JOIN tbAdmin_Utilities" & " ON " & " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID" &
                                            " inner join tbLogin_Users" & " ON " & " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID" &
                                            " INNER JOIN " & " tbAdmin_Excavators" & " ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                                            " inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID" &
                                            " inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID" &
                                    " inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX " &
                                    " left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID" &
                                            " WHERE" & dateCondition & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & UtilitiesStringBuilder.ToString
            Else
                SQLSummary = "SELECT  tbCompletions_Assignments.RequestNumber as `Request #`,tbAdmin_Utilities.UtilityName as `Locate Co`,DATE_FORMAT(tbCompletions_Assignments.CallDate,'%m/%d/%Y') as `Call in date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%m/%d/%Y') as `Transmit date`,DATE_FORMAT(tbCompletions_Assignments.TransmitDate,'%T') as `Transmit time`, DATE_FORMAT(tbCompletions_Assignments.OriginalExcavationDate,'%m/%d/%Y') as `Legal Due Date`,DATE_FORMAT(tbCompletions_Assignments.ExcavationDate,'%m/%d/%Y') as `Renegotiated Date`, tbCompletions_Assignments.LocateSubRegionName as `City`,LocateSubDivision as Subdivision, StartHouseNumber as `Street #`,tbCompletions_Assignments.LocateAddress as `Street`,LocateCrossStreet as `Intersection1`,LocateSecondCrossStreet as `Intersection2`,LocateTypeDesc as `Ticket Priority`,CallTypeDesc as `Ticket Type`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `Complete Date`,DATE_FORMAT(DateCompleted,'%m/%d/%Y') as `First Complete Date`,DATE_FORMAT(TimeIn,'%T') as `Arrive Time`, DATE_FORMAT(TimeOut,'%T') as `Complete Time`, EmployeeID as LocatorID,0.0 as `On Premise`,0 as `Number of Utilities`,if(tbCompletions_Assignments.CallTYpeID<>1,if(DATEDIFF(DateCompleted,ExcavationDate)>1,'NO','YES'),'N/A') as `Work Completed before Work Planned for Date`, if(tbCompletions_Assignments.CallTypeID=1,if(DATE_ADD(TimeIn,Interval -2 Hour )<TransmitDate,'YES','NO'),'N/A') as `Emergency Completed Within 2 Hours`,tbCompletions_Billing.FieldValue as `Billed Units`,CONCAT(LastName,', ',FirstName) as `Locator Name`, AreaNameShort as Territory,FieldTypeCat as `Status`, BillingID as `BB Id`,ExcavatorName as `Contractor`, 'ALRONIA' as `Station Code`,CommentsToDispatch as `Locate Notes`, tbCompletions_Primary.PrimaryID,ExcavatorAddress,ExcavatorCity,ExcavatorPostalCode,Province " &
                                            "FROM    tbCompletions_Assignments" & " INNER JOIN tbCompletions_Primary " & " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID " & " INNER JOIN tbCompletions_AuxiliaryDetails" & " ON tbCompletions_Primary.PrimaryID = " & " tbCompletions_AuxiliaryDetails.PrimaryID" & " INNER JOIN tbCompletions_Billing" & " ON " & " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " & " INNER JOIN tbAdmin_UtilityBillingCategories" & " ON tbCompletions_Billing.UtilityBillingCatID = " & " tbAdmin_UtilityBillingCategories.UtilityBillingCatID" & " INNER JOIN tbAdmin_Utilities" & " ON " & " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID" &
                                            " inner join tbLogin_Users" & " ON " & " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID" &
                                            " INNER JOIN " & " tbAdmin_Excavators" & " ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " &
                                            " inner join tbAdmin_LocateType on tbCompletions_Assignments.LocateTypeID = tbAdmin_LocateType.LocateTypeID" &
                                            " inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID" &
                                    " inner join DispatchNNX on tbCompletions_Assignments.MapReference = DispatchNNX.NNX " &
                                    " left join DispatchAreas on DispatchNNX.AreaID = DispatchAreas.AreaID" &
                                            " WHERE" & dateCondition & " and tbCompletions_Billing.UtilityBillingCatID<>20 And FieldValue <> 0 and isInvoiced=0 and DateCompleted is not null and tbCompletions_AuxiliaryDetails.UtilityID in " & UtilitiesStringBuilder.ToString
            End If
            ' Opens the server connection before the first SelectTable call on cnn.
            modStartup_ConnectToServerDatabase()
            DBTable = cnn.SelectTable(SQLSummary, True, False)
            ' With no matching rows the user gets a message and the method returns Nothing before
            ' any file is written or any row is flagged.
            If DBTable.Rows.Count = 0 Then
                MsgBox("No Tickets")
                Return Nothing
            End If
            ' Splits the rows into two complementary sets on the seven parent codes appearing in
            ' `Locate Co`. Only the grouped set is deduplicated. The ungrouped rows pass through
            ' unchanged.
            Dim ungroupedTickets = DBTable.Select("`Locate Co` not like '%A006%' and `Locate Co` not like '%CHKA01%' and `Locate Co` not like '%ETP01%' and `Locate Co` not like '%KU02%' and `Locate Co` not like '%KU01%' and `Locate Co` not like '%LMBTN01%' and `Locate Co` not like '%STHSL01%'")
            ' Clone copies the column layout only, so CombinedDB starts empty and is filled row by
            ' row.
            Dim CombinedDB As DataTable = DBTable.Clone
            Dim groupedTickets = DBTable.Select("`Locate Co` like '%A006%' or `Locate Co` like '%CHKA01%' or `Locate Co` like '%ETP01%' or `Locate Co` like '%KU02%'  or `Locate Co` like '%KU01%' or `Locate Co` like '%LMBTN01%' or `Locate Co` like '%STHSL01%'")
            ' A ticket can have one row per sub-utility of the same parent. This loop keeps the
            ' first such row for each pair of request number and parent code.
            For Each ticket As DataRow In groupedTickets
                Dim LocateCo As String = ticket("Locate Co")
                Dim ParentLocateCo As String
                ' The first matching substring in this order wins, so a name holding several codes
                ' is assigned to the earliest one. The Else branch is unreachable for rows chosen
                ' by the filter at 51, but it would import the row as is.
                If LocateCo.Contains("A006") Then
                    ParentLocateCo = "A006"
                ElseIf LocateCo.Contains("CHKA01") Then
                    ParentLocateCo = "CHKA01"
                ElseIf LocateCo.Contains("ETP01") Then
                    ParentLocateCo = "ETP01"
                ElseIf LocateCo.Contains("KU02") Then
                    ParentLocateCo = "KU02"
                ElseIf LocateCo.Contains("KU01") Then
                    ParentLocateCo = "KU01"
                ElseIf LocateCo.Contains("LMBTN01") Then
                    ParentLocateCo = "LMBTN01"
                ElseIf LocateCo.Contains("STHSL01") Then
                    ParentLocateCo = "STHSL01"
                Else
                    ParentLocateCo = String.Empty
                End If
                If ParentLocateCo = String.Empty Then
                    CombinedDB.ImportRow(ticket)
                Else
                    ' Finds a row already kept with the same request number and a `Locate Co`
                    ' containing the same parent code. The request number is inserted without
                    ' quotes, so it is compared as a value.
                    Dim SearchString As String = " `Request #`=" & ticket("Request #") & " and `Locate Co` like '%" & ParentLocateCo & "%'"
                    If CombinedDB.Select(SearchString).Length = 0 Then
                        CombinedDB.ImportRow(ticket)
                    Else
                        ' The duplicate row is not added, but its Status can upgrade the kept row.
                        ' For example, if a ticket's first KU01 row is "Clear" and a later one is
                        ' "Marked", one row stays and its Status becomes "MARKED". The check
                        ' ignores case, but the stored value is always uppercase.
                        If ticket("Status").ToString.ToUpper = "MARKED" Then
                            CombinedDB.Select(SearchString)(0).Item("Status") = "MARKED"
                        End If
                    End If
                End If
            Next
            ' Ungrouped rows are appended after the folded grouped rows, so they never block or
            ' get folded with them.
            If ungroupedTickets.Length > 0 Then CombinedDB.Merge(ungroupedTickets.CopyToDataTable)
            Dim printSB As New System.Text.StringBuilder()
            ' Collects every kept ticket's PrimaryID for the code query. The Remove at 92 again
            ' assumes at least one row, which holds because the empty case returned at 47.
            For Each row As DataRow In CombinedDB.Rows
                printSB.Append(row.Item("PrimaryID") & ",")
            Next


            printSB.Remove(printSB.Length - 1, 1) 'Remove the trailing comma.

            Dim primaryIDs As String = "(" & printSB.ToString() & ")"
            ' Fetches one row per auxiliary detail (GROUP BY AuxiliaryDetailID) on the kept
            ' tickets. It excludes the listed utility IDs and keeps only the listed billing
            ' categories with a positive FieldValue. Each row carries its PrimaryID and
            ' UtilityName for the counting below.
            Dim SQLAuxiliaryDetailsCodes = "Select AuxiliaryDetailID,PrimaryID,UtilityID, UtilityName from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID) inner join tbCompletions_Billing using(AuxiliaryDetailID) inner join tbAdmin_Utilities using(UtilityID) where UtilityID not in (17,95,173,198,199,200,201,202,203,207,213,214) and DateCompleted is not null and UtilityBillingCatiD in (1,3,6,13,15,16,17,18,23,24,25,26,27,29,38) and FieldValue>0 and PrimaryID in " & primaryIDs & " group by AuxiliaryDetailID"
            Dim DBCodes As DataTable = cnnServerConnection.SelectTable(SQLAuxiliaryDetailsCodes, True, False)
            ' Same split as for tickets, but by UtilityID, with complementary IN and NOT IN lists.
            ' Only codes in the listed IDs take part in parent grouping.
            Dim ungroupedCodes = DBCodes.Select("UtilityID not in (1,2,3,5,71,80,82,108,109,110,111,112,113,137,138,139,140,144,145,146,147,150,151,152,171,172,174,175,211,212,217,218)")
            Dim DBCodesCombined As DataTable = DBCodes.Clone
            Dim groupedCodes = DBCodes.Select("UtilityID in (1,2,3,5,71,80,82,108,109,110,111,112,113,137,138,139,140,144,145,146,147,150,151,152,171,172,174,175,211,212,217,218)")
            ' Folds code rows so that each ticket counts each parent group once. Most groups match
            ' on PrimaryID plus the parent substring. BRAS01 and BRAP01 each cover several names,
            ' so their searches list every member name.
            For Each ticket As DataRow In groupedCodes
                Dim Name As String = ticket("UtilityName")
                Dim ParentLocateCo As String
                ' Again the first substring in this order decides the group. BRASL01 and BRATL01
                ' fold into BRAS01, and BPNOF01 folds into BRAP01.
                If Name.Contains("A006") Then
                    ParentLocateCo = "A006"
                ElseIf Name.Contains("BRAS01") Or Name.Contains("BRASL01") Or Name.Contains("BRATL01") Then
                    ParentLocateCo = "BRAS01"
                ElseIf Name.Contains("BRAP01") Or Name.Contains("BPNOF01") Then
                    ParentLocateCo = "BRAP01"
                ElseIf Name.Contains("CHKA01") Then
                    ParentLocateCo = "CHKA01"
                ElseIf Name.Contains("ETP01") Then
                    ParentLocateCo = "ETP01"
                ElseIf Name.Contains("KU02") Then
                    ParentLocateCo = "KU02"
                ElseIf Name.Contains("KU01") Then
                    ParentLocateCo = "KU01"
                ElseIf Name.Contains("LKLNP01") Then
                    ParentLocateCo = "LKLNP01"
                ElseIf Name.Contains("LMBTN01") Then
                    ParentLocateCo = "LMBTN01"
                ElseIf Name.Contains("LN01") Then
                    ParentLocateCo = "LN01"
                ElseIf Name.Contains("NFLK02") Then
                    ParentLocateCo = "NFLK02"
                ElseIf Name.Contains("OLVPPG01") Then
                    ParentLocateCo = "OLVPPG01"
                ElseIf Name.Contains("STHSL01") Then
                    ParentLocateCo = "STHSL01"
                ElseIf Name.Contains("STTE02") Then
                    ParentLocateCo = "STTE02"
                Else
                    ParentLocateCo = String.Empty
                End If
                ' A grouped ID whose name matches none of the substrings is kept as its own row.
                If ParentLocateCo = String.Empty Then
                    DBCodesCombined.ImportRow(ticket)
                ElseIf ParentLocateCo = "BRAS01" Then
                    ' The first BRAS01, BRASL01 or BRATL01 row on a ticket is kept and later ones
                    ' are dropped, so the whole family counts as one utility.
                    Dim SearchString As String = " `PrimaryID`=" & ticket("PrimaryID") & " and (UtilityName like '%BRAS01%' or UtilityName like '%BRASL01%' or UtilityName like '%BRATL01%')"
                    If DBCodesCombined.Select(SearchString).Length = 0 Then
                        DBCodesCombined.ImportRow(ticket)
                    End If
                ElseIf ParentLocateCo = "BRAP01" Then
                    Dim SearchString As String = " `PrimaryID`=" & ticket("PrimaryID") & " and (UtilityName like '%BPNOF01%' or UtilityName like '%BRAP01%')"
                    If DBCodesCombined.Select(SearchString).Length = 0 Then
                        DBCodesCombined.ImportRow(ticket)
                    End If
                ElseIf ParentLocateCo = "NFLK02" Then
                    ' NFLK02 searches on PrimaryID alone. Any grouped code row already kept for
                    ' the same ticket, whatever its name, stops the NFLK02 row from being added.
                    ' Rows from the ungrouped set are merged later, so they do not block it.
                    Dim SearchString As String = " `PrimaryID`=" & ticket("PrimaryID")
                    If DBCodesCombined.Select(SearchString).Length = 0 Then
                        DBCodesCombined.ImportRow(ticket)
                    End If
                Else
                    ' Default case: one row per ticket for each parent substring. For example, two
                    ' KU02 code rows on one ticket leave a single row.
                    Dim SearchString As String = " `PrimaryID`=" & ticket("PrimaryID") & " and `UtilityName` like '%" & ParentLocateCo & "%'"
                    If DBCodesCombined.Select(SearchString).Length = 0 Then
                        DBCodesCombined.ImportRow(ticket)
                    End If
                End If
            Next
            ' Ungrouped code rows are added as is, each counting as its own utility.
            If ungroupedCodes.Length > 0 Then DBCodesCombined.Merge(ungroupedCodes.CopyToDataTable)
            'Calculate Number Utilities
            'Number Utilities with parents
            Dim NumUtilities As New Dictionary(Of Long, Integer)
            ' NumUtilities maps PrimaryID to the number of folded code rows. A ticket with one
            ' folded KU01 row and two ungrouped rows gets 3.
            For Each Entry As DataRow In DBCodesCombined.Rows
                Dim PrimaryID As Long = Entry.Item("PrimaryID")
                Dim NumUtility As Integer
                If NumUtilities.TryGetValue(PrimaryID, NumUtility) Then
                    NumUtilities(PrimaryID) = NumUtility + 1
                Else
                    NumUtilities.Add(PrimaryID, 1)
                End If
            Next
            'Brantford Counts
            Dim NumUtilitieswithBrantford As New Dictionary(Of Long, Integer)
            ' Counts this five-name family from the unfolded DBCodes, so every member row counts
            ' separately. Three BRAS01-family rows on a ticket give 3 here but only 1 in
            ' NumUtilities.
            For Each utility As DataRow In DBCodes.Select("UtilityName like '%BPNOF01%' or UtilityName like '%BRAP01%' or UtilityName like '%BRAS01%' or UtilityName like '%BRASL01%' or UtilityName like '%BRATL01%'")
                Dim PrimaryID As Long = utility.Item("PrimaryID")
                Dim NumUtility As Integer
                If NumUtilitieswithBrantford.TryGetValue(PrimaryID, NumUtility) Then
                    NumUtilitieswithBrantford(PrimaryID) = NumUtility + 1
                Else
                    NumUtilitieswithBrantford.Add(PrimaryID, 1)
                End If
                'NumUtilities stays the same wher there is a brantford ticket
            Next
            'Number Utilities at a Plant
            'count of the krupp tickets in a locate
            Dim KruppTickets As New Dictionary(Of Long, Integer)
            ' Also counts NFLK02 rows from the unfolded DBCodes, giving each NFLK02 code on a
            ' ticket its own count.
            For Each Entry As DataRow In DBCodes.Select("UtilityName like '%NFLK02%'")
                Dim PrimaryID As Long = Entry.Item("PrimaryID")
                Dim NumUtility As Integer
                If KruppTickets.TryGetValue(PrimaryID, NumUtility) Then
                    KruppTickets(PrimaryID) = NumUtility + 1
                Else
                    KruppTickets.Add(PrimaryID, 1)
                End If
            Next
            'On Premise and Number Utilities
            'must choose order in which the report is run
            For Each Entry As DataRow In CombinedDB.Select
                Dim PrimaryID As Long = Entry.Item("PrimaryID")
                ' The time on site is computed by getOnPremise from the formatted arrive and
                ' complete times and replaces the 0.0 placeholder.
                Entry.Item("On Premise") = getOnPremise(Entry.Item("Arrive Time"), Entry.Item("Complete Time"))
                ' Any row whose `Locate Co` contains LN01 counts as exactly one utility, whatever
                ' its Status or code rows.
                If Entry.Item("Locate Co").ToString.Contains("LN01") Then
                    Entry.Item("Number of Utilities") = 1
                ElseIf Entry.Item("Status").ToString = "Plant Correction" Then
                    Entry.Item("Number of Utilities") = 0
                ElseIf Entry.Item("Status").ToString = "Office Clear" Then
                    Entry.Item("Number of Utilities") = 0
                ElseIf Entry.Item("Status").ToString = "Hourly" Then
                    Entry.Item("Number of Utilities") = 0
                ElseIf Entry.Item("Status").ToString = "Sent to LSP" Then
                    Entry.Item("Number of Utilities") = 0
                ElseIf Entry.Item("Status").ToString = "PDFs" Then
                    Entry.Item("Number of Utilities") = 0
                ElseIf Entry.Item("Status").ToString = "NAQ" Then
                    ' NAQ counts as exactly one utility.
                    Entry.Item("Number of Utilities") = 1
                Else
                    ' Rows whose `Locate Co` contains the literal tested here take the per-member
                    ' family count from 173 instead of the folded count.
                    If Entry.Item("Locate Co").contains("Brantford") Then
                        ' A ticket with no counted detail gets 0, as in the lookups below.
                        Entry.Item("Number of Utilities") = frmAlroniaReports.GetCountOrZero(NumUtilitieswithBrantford, PrimaryID)
                    ElseIf Entry.Item("Locate Co").contains("NFLK02") Then
                        ' Adds every NFLK02 code to the folded count less one, and Max keeps that
                        ' second part from going negative. Example: 2 NFLK02 rows and a folded
                        ' count of 3 give 2 + (3 - 1) = 4. With no folded rows, the result is 2 +
                        ' 0 = 2.
                        Entry.Item("Number of Utilities") = frmAlroniaReports.GetCountOrZero(KruppTickets, PrimaryID) + Math.Max(0, frmAlroniaReports.GetCountOrZero(NumUtilities, PrimaryID) - 1)
                    Else
                        Entry.Item("Number of Utilities") = frmAlroniaReports.GetCountOrZero(NumUtilities, PrimaryID)
                    End If
                End If
            Next
            ' PrimaryID has to stay until the loop above finishes reading it. It is removed so the
            ' CSV and the returned table do not include it.
            CombinedDB.Columns.Remove("PrimaryID")
            If Not IsNothing(CombinedDB) AndAlso CombinedDB.Rows.Count > 0 Then
                ' The LateReports folder under the application folder is created when missing,
                ' because the CSV writer is handed a path inside it.
                If Not Directory.Exists(Application.StartupPath & "\LateReports\") Then
                    Directory.CreateDirectory(Application.StartupPath & "\LateReports\")
                End If
                ' The file name is "Invoice" or "InvoicePreCheck" plus the run day in dMMMyyyy
                ' form, so runs on the same day of the same kind reuse one path.
                If Save Then
                    DataTable2CSV(CombinedDB, Application.StartupPath & "\LateReports\Invoice" & Now.ToString("dMMMyyyy") & ".csv", ",")
                Else
                    DataTable2CSV(CombinedDB, Application.StartupPath & "\LateReports\InvoicePreCheck" & Now.ToString("dMMMyyyy") & ".csv", ",")
                End If
            End If
            ' Flagging happens only when saving and when rows exist.
            If CombinedDB.Rows.Count > 0 And Save Then
                ' Selects auxiliary details by the same date bound, uninvoiced flag and utility
                ' list as the first query. It does not apply the billing category, FieldValue or
                ' PrimaryID filters used for the report.
                Dim SQL = "Select distinct AuxiliaryDetailID from tbCompletions_AuxiliaryDetails inner join tbCompletions_Primary using(PrimaryID)  where isInvoiced=0 and DateCompleted is not null and " & dateCondition & " and UtilityID in " & UtilitiesStringBuilder.ToString
                Dim result As DBResult = cnnServerConnection.SelectTable(SQL, True, False)
                ' An errorCode of 1 returns the unfolded first result without flagging. Any other
                ' failure is thrown, so it reaches the Catch below and the method returns Nothing.
                If Not result.success Then
                    If result.errorCode = 1 Then
                        Return DBTable
                    Else
                        Throw New Exception(result.errorMessage)
                    End If
                End If
                ' The AuxiliaryDetailIDs are turned into an IN list the same way as at 12, which
                ' again assumes at least one row.
                Dim tblAuxiliaryIDs As DataTable = result.result
                Dim insertSB As New System.Text.StringBuilder()
                insertSB.Append("(")
                For Each X As DataRow In tblAuxiliaryIDs.Rows
                    insertSB.Append(X.Item("AuxiliaryDetailID") & ",")
                Next
                insertSB.Remove(insertSB.Length - 1, 1)
                insertSB.Append(")")
                ' Sets isInvoiced=1 on those details. Later runs then exclude them, because both
                ' selects require isInvoiced=0.
                Dim SQL2 = "Update tbCompletions_AuxiliaryDetails set isInvoiced=1 where AuxiliaryDetailID in " & insertSB.ToString
                cnnServerConnection.ExecuteNonQuery(SQL2)
            End If
            ' The returned table is the folded table without PrimaryID, the same data written to
            ' the CSV.
            Return CombinedDB
        Catch ex As Exception
            ' Exceptions are reported only in the reportError debug mode. In other modes they are
            ' swallowed and the caller just receives Nothing.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "CreateSuperReport: System was unable to complete the operation", "ERROR IN CreateSuperReport")
            End If
        End Try
        ' Reached only after a caught exception, since every other path returns inside Try.
        Return Nothing
    End Function
#End Region
End Class
