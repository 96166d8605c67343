' Builds the route-sheet reports shown in the form's Crystal viewer and fills an employee combo
' box. The Bell summary queries completed locates in the selected date range, walks the rows
' grouped by locator and then by request number, and writes one per-locator row of counts into a
' table whose layout is read from an XSD file. The Bell summary button and the LAC report button
' each bind a DataTable to a .rpt file through a ReportDocument and hand it to the shared viewer.
' CreateBellSummary relies on its query's ORDER BY, because it detects locator and request changes
' only by comparing adjacent rows.
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data.OleDb
Imports Torrivex.modGV
Imports VelviDex.CodeConstructionTools


Imports Torrivex.modFunctions


Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

#Region "Reports"


    ''' <summary>
    ''' Returns one summary row per locator with at least one counted locate, or Nothing after an
    ''' exception. A locatorId of -1 covers every locator; any other value restricts the query to
    ''' that CompletingLocatorID.
    ''' </summary>
    Private Function CreateBellSummary(ByVal locatorId As Integer) As DataTable
        Try

            ' The first table read from bellSummary.xsd under the startup folder supplies the
            ' columns (Date, Employee, NumStandard and so on) that every summary row is created
            ' from.
            Dim bellSummaryTable As New DataSet()
            bellSummaryTable.ReadXml(Application.StartupPath + "\Reports\XSD\bellSummary.xsd")


            'Gather the data related to the timeframe
            Dim SQLQuery As String = String.Empty
            Dim beginning As Date = Me.calStartDate.SelectedDate
            Dim ending As Date = Me.calEndDate.SelectedDate


            ' The start day is included from midnight, but the end day is excluded because the
            ' bound is midnight at its start. Month and day are written without leading zeros.
            Dim sDateString As String = " DateCompleted >= '" & beginning.Year & "-" & beginning.Month & "-" & beginning.Day & "  00:00:00' and DateCompleted < '" & ending.Year & "-" & ending.Month & "-" & ending.Day & "  00:00:00'"

            ' The two queries join the same tables and differ only in the locator filter, the
            ' selected ID columns and the sort keys.
            If (locatorId = -1) Then
                ' Rows are sorted by locator name, then PrimaryID and UtilityID. Rows for one
                ' request number must be adjacent, or the request loop below splits that request
                ' into several.
                SQLQuery = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Assignments.AssignmentID, " & _
              "tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID, " & _
              " tbCompletions_Assignments.LocateStatusID, tbCompletions_Assignments.SubRegionID, " & _
              " tbCompletions_Assignments.TransmitDate, tbCompletions_Primary.CompletingLocatorID, " & _
              " tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, " & _
              " tbCompletions_Assignments.CallTypeID, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
              " tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
             " tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
             " tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName" & _
             " FROM " & _
             " (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
             " ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
             " INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = " & _
             " tbCompletions_AuxiliaryDetails.PrimaryID) INNER JOIN tbCompletions_Billing ON " & _
             " tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
             " INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = " & _
             " tbAdmin_UtilityBillingCategories.UtilityBillingCatID) INNER JOIN tbAdmin_Utilities ON " & _
             " tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON " & _
             " tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) INNER JOIN " & _
             " tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
             " WHERE tbCompletions_Primary.CompletingLocatorID is not null and " + sDateString + _
             " ORDER BY tbLogin_Users.lastname, tbLogin_Users.FirstName, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
             "tbCompletions_AuxiliaryDetails.UtilityID, " & _
             " tbAdmin_UtilityBillingCategories.FieldTypeCat"


            Else
                ' This sort adds RequestNumber ahead of PrimaryID, so all rows of one request
                ' arrive together for the request loop.
                SQLQuery = " SELECT tbCompletions_Assignments.ExcavationDate, tbCompletions_Primary.PrimaryID, " & _
              "tbCompletions_Primary.DateCompleted, tbCompletions_Assignments.CallTypeID,tbCompletions_Assignments.LocateStatusID, " & _
              "tbCompletions_Assignments.SubRegionID, tbCompletions_Assignments.TransmitDate, " & _
              "tbCompletions_Primary.CompletingLocatorID, " & _
                "tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber,  tbCompletions_Assignments.CallTypeID, " & _
              "tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_Utilities.UtilityName, " & _
              "tbAdmin_UtilityBillingCategories.UtilityBillingCatID, tbCompletions_Billing.FieldValue, " & _
             "tbCompletions_Assignments.LocateAddress, tbAdmin_Excavators.ExcavatorName " & _
                "FROM (tbLogin_Users INNER JOIN (((((tbCompletions_Assignments INNER JOIN tbCompletions_Primary " & _
                "ON tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID) " & _
                "INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID) " & _
                "INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID) " & _
                "INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID) " & _
                "INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID) ON tbLogin_Users.UserID = tbCompletions_Primary.CompletingLocatorID) " & _
                "INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID " & _
                "      WHERE tbCompletions_Primary.CompletingLocatorID = " + CStr(locatorId) + " and " + sDateString + " ORDER BY " & _
                "tbLogin_Users.LastName, tbLogin_Users.FirstName, tbCompletions_Assignments.RequestNumber, tbCompletions_AuxiliaryDetails.PrimaryID, " & _
                "tbCompletions_AuxiliaryDetails.UtilityID, tbAdmin_UtilityBillingCategories.FieldTypeCat"

            End If
            ' Every later step reads this table in order, with counter as the position.
            Dim dt As DataTable = cnn.SelectTable(SQLQuery, True, False)


            'THESE ARE VARIABLES THAT ARE IMPORTANT TO THE FUNCTIONALITY
            Dim dr As DataRow = Nothing 'holds the summary row being filled for the current locator
            Dim currentRow As DataRow 'holds an individual data row of what is being read from the db
            Dim rn As String = "-1" 'use the request numbers to break on
            Dim comparevalue As Integer = -1 'use a comparevalue to determine if the name changed
            Dim displayTest As String = String.Empty 'use a displayvalue to communicate the name on the report
            Dim Finished As Date = Nothing


            Dim NumDigCompleted As Integer = 0 'this conting variable holds dig completed points - for lollypops
            Dim NumFieldClears As Integer = 0
            Dim NumMarks As Integer = 0


            ' VB sizes this array by upper bound, so it has _EVBENORTotalUtilities + 1 slots and is
            ' indexed directly by UtilityID. Every UtilityID returned must therefore lie between 0
            ' and _EVBENORTotalUtilities.
            Dim MarksPerType(_EVBENORTotalUtilities) As Integer ' Holds the current marks in a location request
            For x = 0 To MarksPerType.Length - 1
                MarksPerType(x) = 0
            Next

            Dim NumStandard As Integer = 0 ' Standards -- General Locates
            Dim NumLates As Integer = 0



            'IF the datatable has no rows, I can't initilize the value of currentRow as it would be "DBNull"
            If dt.Rows.Count > 0 Then
                currentRow = dt.Rows(0)
            End If

            Dim counter As Integer = 0

            While counter < dt.Rows.Count

                'CHECK TO MAKE SURE THAT THE LAST DR ISN'T A DUPLICATE FROM THE FIRST ROW OF THE NEW ONE
                If (Not (dr Is Nothing)) Then
                    ' This closes the previous locator's row. The per-locator counters are copied
                    ' into the row and then reset, and NumDamages and NumCancelledOnsite are
                    ' always written as zero. This block must stay in step with the identical
                    ' block after the loops.
                    dr("NumDamages") = 0
                    dr("NumCancelledOnsite") = 0
                    dr("NumMarks") = NumMarks
                    dr("NumFieldClears") = NumFieldClears
                    dr("NumLates") = NumLates
                    NumFieldClears = 0
                    NumMarks = 0
                    NumLates = 0

                    dr("NumCancelledOnsite") = 0
                    ' TotalLocates is the sum of the four call-type counts. A row is added only
                    ' when this sum is above zero, so a locator with no request that has a
                    ' UtilityID 4 detail gets no row.
                    dr("TotalLocates") = dr("NumAEEmergency") + dr("NumStandardEmergency") + dr("NumPriority") + dr("NumStandard")

                    If dr("TotalLocates") > 0 Then bellSummaryTable.Tables(0).Rows.Add(dr)

                End If

                ' The Date and Employee values come from the first row of the new locator's group.
                ' Date keeps only the calendar day of DateCompleted.
                dr = bellSummaryTable.Tables(0).NewRow 'MAKE SURE THAT I HAVE A NEW DATAROW TO MESS WITH
                Dim dateFinished As Date = CDate(currentRow.Item("DateCompleted"))

                dr("Date") = dateFinished.Date 'THIS DATE STUFF IS TO PRESERVE PULLING TIME FROM THE DATE'

                dr("Employee") = currentRow("FirstName") & " " & currentRow("LastName")                ' all of these are for NEW GENERICS'


                ' These counters are zeroed so the "+ 1" updates below never work on DBNull. Other
                ' columns, such as NumDigCompleted, stay DBNull until they are first set or until
                ' the null trap at the end.
                dr("NumAEEmergency") = 0
                dr("NumStandardEmergency") = 0
                dr("NumPriority") = 0
                dr("NumStandard") = 0
                dr("Num1Utility") = 0
                dr("Num2Utility") = 0
                dr("Num3Utility") = 0
                dr("Num4Utility") = 0
                dr("Num5Utility") = 0

                'SET THE CONDITIONAL VALUES FOR THE NEW BREAK 
                comparevalue = CInt(currentRow("CompletingLocatorID"))
                Finished = CDate(currentRow("DateCompleted"))
                displayTest = currentRow("FirstName") & " " & currentRow("LastName")


                Dim auto As Boolean = False


                ' Each pass of this loop takes in one request number's rows for the locator that
                ' comparevalue records. The check on counter comes first, so the last row, which
                ' stays in currentRow once the table is used up, cannot keep the loop going.
                While counter < dt.Rows.Count AndAlso currentRow("CompletingLocatorID") = comparevalue


                    Dim primaryId As Integer
                    Dim locateStatus As LocateStatusType
                    Dim ticketCallType As CallType
                    Dim transmitDate As Date
                    Dim date_Completed As Date
                    Dim excavationDate As Date

                    If (rn = "-1") Then
                        rn = currentRow("RequestNumber")
                    End If

                    ' The whole request is classified by its first row's status, call type, dates
                    ' and PrimaryID. Later rows of the same request only affect the mark flags.
                    primaryId = currentRow("PrimaryID")
                    locateStatus = CInt(currentRow("LocateStatusID"))
                    ticketCallType = CInt(currentRow("CallTypeID"))
                    transmitDate = currentRow("TransmitDate")

                    date_Completed = CDate(currentRow("DateCompleted"))
                    ' A null ExcavationDate becomes Nothing, which is Date.MinValue, so the late
                    ' check below can recognise and skip it.
                    excavationDate = If(IsDBNull(currentRow("ExcavationDate")), Nothing, CDate(currentRow("ExcavationDate")))

                    ' rn always takes the current row's request number here, so each pass starts
                    ' on a new request.
                    rn = CStr(currentRow.Item("RequestNumber"))


                    While (counter < dt.Rows.Count AndAlso currentRow("RequestNumber") = rn)

                        ' A row whose billing category is NotApplicable or PreviouslyCharged with
                        ' FieldValue 1 is ignored. Any other row marks its utility as present. Or
                        ' and And evaluate both sides here, so every column is read on every row.
                        If (((currentRow("UtilityBillingCatID") = BillingCategories.NotApplicable) Or (currentRow("UtilityBillingCatID") = BillingCategories.PreviouslyCharged)) And (currentRow("FieldValue") = 1)) Then

                        Else
                            ' The slot is set to 1 rather than incremented, so many rows for one
                            ' utility still count that utility once.
                            MarksPerType(currentRow("UtilityID")) = 1
                            'break it out by mark types



                            'BREAKDOWN OF RULES REGARDING MARKS, MEANS, AND FIELD CLEARS



                            If CInt(currentRow("UtilityID")) = 4 Then
                                ' Only MARKED rows for UtilityID 4 feed the mark totals. A
                                ' FieldValue of 1 counts as a mark, and any other value counts as
                                ' a field clear.
                                If currentRow("UtilityBillingCatID") = BillingCategories.MARKED Then
                                    If (currentRow("FieldValue") = 1) Then NumMarks = NumMarks + 1 Else NumFieldClears = NumFieldClears + 1
                                End If
                            End If

                        End If

                        ' currentRow is replaced only while counter is still in range. At the end
                        ' of the table it keeps pointing at the last row, and the loop conditions
                        ' stop on counter.
                        counter = counter + 1

                        If (counter < dt.Rows.Count) Then currentRow = dt.Rows(counter)
                    End While


                    'assign BILLING bonuses

                    Dim SQL_LND As String = "SELECT tbCompletions_AuxiliaryDetails.UtilityID, tbCompletions_Primary.PrimaryID FROM tbCompletions_Primary INNER JOIN tbCompletions_AuxiliaryDetails ON tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID WHERE tbCompletions_AuxiliaryDetails.UtilityID = 4 And  tbCompletions_Primary.PrimaryID = " & primaryId
                    ' This looks for an auxiliary detail with UtilityID 4 on the request's primary
                    ' record. auto becomes True when none exists.
                    Dim LND_table As DataTable = cnn.SelectTable(SQL_LND, True, False)
                    If LND_table.Rows.Count = 0 Then auto = True Else auto = False

                    ' Only requests that have a UtilityID 4 detail add to dig-completed, the
                    ' call-type counts and the utility-count buckets.
                    If auto = False Then

                        'BREAKDOWN THAT WILL AFFECT STATS AND BONUSES
                        If locateStatus = LocateStatusType.DigCompleted Then
                            ' NumDigCompleted is not zeroed with the other counters, so the first
                            ' dig-completed request sets it to 1 instead of adding to DBNull.
                            If IsDBNull(dr("NumDigCompleted")) Then dr("NumDigCompleted") = 1 Else dr("NumDigCompleted") = dr("NumDigCompleted") + 1
                        End If


                        '#########################################BREAKDOWN OF THE ASSIGNMENT BREAKDOWN##########################################



                        'Now here's the complicated stuff
                        'THIS SHOULD MATCH UP EXACTLY WITH THE FORM ALTERING PROCEDURES
                        '                      The order in which this data is added in the grid is very important: Emergencies, Priority and Standards


                        ' Break these up into the main categories (standards, priority and emergency)
                        If ticketCallType = CallType.Emergency Then
                            ' An emergency is split by whether IsAfterHours reports its transmit
                            ' date as after hours.
                            If IsAfterHours(transmitDate) = True Then dr("NumAEEmergency") = dr("NumAEEmergency") + 1 Else dr("NumStandardEmergency") = dr("NumStandardEmergency") + 1

                        ElseIf ticketCallType = CallType.Standard Or ticketCallType = CallType.ProjectWork Or ticketCallType = CallType.Planning Then

                            dr("NumStandard") = dr("NumStandard") + 1
                            'Check for lates
                            If excavationDate <> Nothing AndAlso (DateDiff(DateInterval.Minute, date_Completed, excavationDate) < 0) Then
                                NumLates = NumLates + 1
                            End If

                        ElseIf ticketCallType = CallType.Priority1 Or ticketCallType = CallType.Priority1 Or _
                                ticketCallType = CallType.Priority2 Or ticketCallType = CallType.Priority3 Or _
                                ticketCallType = CallType.Priority4 Or ticketCallType = CallType.Priority0 Then
                            ' All listed priority levels go into one NumPriority total.
                            dr("NumPriority") = dr("NumPriority") + 1
                        Else
                            ' An unrecognised call type shows a message for each request and adds
                            ' to no category. It still falls through to the utility-count bucket
                            ' below.
                            MsgBox("unknown type" & ticketCallType)
                        End If

                        '###########Billing Utility Quantity Line
                        Dim num_of_ticket_billing_grids As Integer = 0
                        ' The sum is the number of distinct utilities flagged in this request. For
                        ' example, billable rows for utilities 4, 4 and 7 set two slots, which
                        ' gives 2.
                        For x = 0 To MarksPerType.Length - 1
                            num_of_ticket_billing_grids = num_of_ticket_billing_grids + MarksPerType(x)
                        Next

                        ' Counts of 1 to 4 each have their own column. Case Else takes five or
                        ' more, and also takes zero when every row of the request was skipped.
                        Select Case num_of_ticket_billing_grids
                            Case 1
                                dr("Num1Utility") = dr("Num1Utility") + 1
                            Case 2
                                dr("Num2Utility") = dr("Num2Utility") + 1
                            Case 3
                                dr("Num3Utility") = dr("Num3Utility") + 1
                            Case 4
                                dr("Num4Utility") = dr("Num4Utility") + 1
                            Case Else
                                dr("Num5Utility") = dr("Num5Utility") + 1
                        End Select

                        'RESET THE VALUES IN THE grid ranges
                        For x = 0 To MarksPerType.Length - 1
                            ' Clearing the flags here makes the next request start counting
                            ' utilities from scratch.
                            MarksPerType(x) = 0
                        Next
                    End If

                End While

            End While


            ' The loops end without closing the last locator's row, so this block adds it under
            ' the same TotalLocates rule.
            If (Not (dr Is Nothing)) Then
                dr("NumDamages") = 0
                dr("NumCancelledOnsite") = 0
                dr("NumMarks") = NumMarks
                dr("NumFieldClears") = NumFieldClears
                dr("NumLates") = NumLates
                NumFieldClears = 0
                NumMarks = 0
                NumLates = 0

                dr("NumCancelledOnsite") = 0
                dr("TotalLocates") = dr("NumAEEmergency") + dr("NumStandardEmergency") + dr("NumPriority") + dr("NumStandard")

                If dr("TotalLocates") > 0 Then bellSummaryTable.Tables(0).Rows.Add(dr)

            End If

            'trap nulls
            For Each drSum As DataRow In bellSummaryTable.Tables(0).Rows
                ' Every DBNull left in an added row, such as NumDigCompleted for a locator with no
                ' dig-completed requests, becomes 0 so the report receives numbers.
                For Each dc As DataColumn In bellSummaryTable.Tables(0).Columns
                    If IsDBNull(drSum(dc.ColumnName)) Then
                        drSum(dc.ColumnName) = 0
                    End If
                Next
            Next


            Return bellSummaryTable.Tables(0)

        Catch ex As Exception
            ' The error is reported only in reportError debug mode. In every other mode it is
            ' dropped, and the function returns Nothing below.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateBellSummary: System was unable to complete the operation", "ERROR IN CreateBellSummary")
        Finally

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' The caller's where clause is inserted into the query text as given. Each user is added as a
    ''' ComboItem showing "LastName,FirstName" and keyed by UserID. Existing items are kept, so each
    ''' call appends to the list.
    ''' </summary>
    Private Sub PopulateListBoxWithEmployees(ByRef cb As ComboBox, ByRef whereClause As String)

        Try
            Dim sSQLQuery As String = "Select * from tbLogin_Users where " & whereClause & " order by LastName"

            Dim dt As DataTable = cnn.SelectTable(sSQLQuery, True, False)

            For Each r As DataRow In dt.Rows
                Dim cmbObj As New ComboItem()

                cmbObj.ID = r.Item("UserID")
                cmbObj.name = r.Item("LastName") & "," & r.Item("FirstName")
                cb.Items.Add(cmbObj) ' Add current locator to combo box 
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PopulateLocatorsListBox: System was unable to complete the operation", "ERROR IN PopulateLocatorsListBox")
        Finally

        End Try
    End Sub

    Private Sub calStartDate_AfterUpdate() Handles calStartDate.SelectedDateChanged
        ' This mirrors the chosen start date into the StartDate text box as text.
        StartDate.Text = calStartDate.SelectedDate
    End Sub

    Private Sub cmdCreateBellSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateBellSummary.Click
        Try
            ' Passing -1 requests the summary for all locators in the selected date range.
            Dim dt As DataTable = CreateBellSummary(-1)

            If IsNothing(dt) = False Then '--check if createBell returns a value, if so continue 
                CrystalReportViewer1.Visible = True

                Dim oReport As New ReportDocument()
                oReport.Load(Application.StartupPath & "\Reports\Route\bellSummary.rpt")
                oReport.SetDataSource(dt)

                ' --- do let users toggle group tree & have toolbar 
                Me.CrystalReportViewer1.DisplayGroupTree = True
                Me.CrystalReportViewer1.DisplayToolbar = True
                Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree

                ' ReleaseViewerReport is called on the viewer before it receives the new report
                ' source.
                ReleaseViewerReport(Me.CrystalReportViewer1)
                Me.CrystalReportViewer1.ReportSource = oReport

            Else
                ' A Nothing table from CreateBellSummary is turned into an exception so the Catch
                ' below handles it. That Catch reports the problem only in reportError debug mode.
                Throw New ApplicationException

            End If

            ' The first tab of tcRouteSheets is deselected once the report work is done.
            tcRouteSheets.DeselectTab(0) 'btwn can two tab pages share same grid? 

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "cmdCreateBellSummary_Click: System was unable to complete the operation", "ERROR IN ")
        End Try

    End Sub

    ''' <summary>
    ''' This handler needs a utility selected in cbUtility. The Soldalia utility is built by
    ''' CreateLacSummarySoldalia and every other utility by CreateLacSummary, both with the same
    ''' arguments. Both results go to the same LacReport.rpt file.
    ''' </summary>
    Private Sub cmdCreateLACReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateLACReport.Click
        Dim UtilityChoice As New ComboItem
        Dim utilityID As Integer = -1
        Dim reportTable As DataTable
        Dim reportPath As String


        UtilityChoice = CType(Me.cbUtility.SelectedItem, ComboItem)
        ' SelectedItem is Nothing when no entry is chosen. The handler then shows a message and
        ' returns before any report is built.
        If IsNothing(UtilityChoice) Then
            MsgBox("You must select a specific utility from the list to" & vbCrLf & _
                                 "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, _
                                 "ERROR: NO UTILITY SELECTED")
            Exit Sub
        Else
            utilityID = UtilityChoice.ID
        End If


        If utilityID = Utilities.Soldalia Then
            reportTable = CreateLacSummarySoldalia(Me.calStartDate.SelectedDate, Me.calEndDate.SelectedDate, -1, utilityID, _
                                                  False, True, "")
            reportPath = Application.StartupPath & "\Reports\LacReport.rpt"

        Else

            reportTable = CreateLacSummary(Me.calStartDate.SelectedDate, Me.calEndDate.SelectedDate, -1, utilityID, _
                                                  False, True, "")
            reportPath = Application.StartupPath & "\Reports\LacReport.rpt"
        End If

        If IsNothing(reportTable) = False Then
            CrystalReportViewer1.Visible = True

            Dim oReport As New ReportDocument()
            oReport.Load(reportPath)
            oReport.SetDataSource(reportTable)

            ' --- do let users toggle group tree & have toolbar 
            Me.CrystalReportViewer1.DisplayGroupTree = True
            Me.CrystalReportViewer1.DisplayToolbar = True
            Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree

            ReleaseViewerReport(Me.CrystalReportViewer1)
            Me.CrystalReportViewer1.ReportSource = oReport

        Else
            ' This handler has no Try block, so this exception leaves the click handler without
            ' the debug-mode reporting that the Bell summary uses.
            Throw New ApplicationException

        End If

        ' As in the Bell summary handler, the first tab is deselected after the viewer gets its
        ' new report.
        tcRouteSheets.DeselectTab(0) 'btwn can two tab pages share same grid? 

    End Sub

#End Region

End Class
