Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports VelviDex.CodeConstructionTools

Partial Public Class frmRouteSheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the per-utility arrays the builders index by UtilityID, and fills the utility and
    ''' locator lists and the late-reports grid.
    ''' </summary>
    Private Sub frmRouteSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _EVBENORTotalUtilities = CInt(cnnServerConnection.SelectScalar("Select max(UtilityID) +1 from tbAdmin_Utilities"))
        calStartDate.SelectedDate = Date.Today
        calEndDate.SelectedDate = Date.Today
        PopulateListBoxWithUtility(cbUtility)
        PopulateListBoxWithEmployees(cbSpecificLocator, " (UserCategoryID = 1 or UserCategoryID = 2) and Archived = 0 ")
        PopulateUtilityGrid()
    End Sub

    Private Sub cmdCreateRouteSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateRouteSheet.Click
        Dim locatorID As Integer = noSelectedLocator
        If rbSelectedLocator.Checked Then
            Dim locator As ComboItem = CType(cbSpecificLocator.SelectedItem, ComboItem)
            If locator Is Nothing Then
                MsgBox("You must select a specific locator from the list to" & vbCrLf & "continue with the current operation.  Current no one is selected. ", MsgBoxStyle.Critical, "ERROR: NO LOCATOR SELECTED")
                Return
            End If
            locatorID = CInt(locator.ID)
            routeSheetType = RouteSheetTypes.SpecificLocator
        ElseIf rbNiagram.Checked Then
            routeSheetType = RouteSheetTypes.NiagraOnly
        Else
            routeSheetType = RouteSheetTypes.HamiltonOnly
        End If

        Dim routeSheet As DataTable = CreateRouteSheet(locatorID)
        If IsNothing(routeSheet) Then Return
        Dim report As New ReportDocument
        report.Load(Application.StartupPath & "\Reports\Route\" & If(IsNiagaraRouteSheet(), "RouteSheetNiagara.rpt", "RouteSheetHamilton.rpt"))
        report.SetDataSource(routeSheet)
        CrystalReportViewer1.Visible = True
        CrystalReportViewer1.DisplayGroupTree = True
        CrystalReportViewer1.DisplayToolbar = True
        CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
        ReleaseViewerReport(CrystalReportViewer1)
        CrystalReportViewer1.ReportSource = report
        tcRouteSheets.DeselectTab(0)
    End Sub

    ''' <summary>
    ''' A specific locator's sheet follows the Hamilton/Niagara choice beside the locator list.
    ''' </summary>
    Private Function IsNiagaraRouteSheet() As Boolean
        Return routeSheetType = RouteSheetTypes.NiagraOnly OrElse (routeSheetType = RouteSheetTypes.SpecificLocator AndAlso radNiagara.Checked)
    End Function

    Private Function CreateRouteSheet(ByVal locatorId As Integer, Optional ByVal addedWhereClause As String = "", Optional ByVal excludeAfterHours As Boolean = False) As DataTable
        If IsNiagaraRouteSheet() Then Return CreateRouteSheet_Niagria(locatorId, addedWhereClause, excludeAfterHours)
        Return CreateRouteSheet_Hamilton(locatorId, addedWhereClause, excludeAfterHours)
    End Function

    ''' <summary>
    ''' Tickets not completed yet, for one utility and locator, or all of them when either is -1.
    ''' </summary>
    Private Function CreateOutstandingReport(ByVal locatorId As Integer, ByVal utilityId As Integer) As DataTable
        Try
            Dim sql As String = "SELECT distinct RequestNumber, LocateAddress, LocateSubRegionName, CallTypeDesc, TransmitDate, ExcavationDate, " & _
                "concat(FirstName,' ',LastName) as Locator, UtilityName as utilityName FROM tbCompletions_Assignments " & _
                "inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) " & _
                "inner join tbAdmin_Utilities using(UtilityID) inner join tbAdmin_CallType using(CallTypeID) " & _
                "left join tbLogin_Users on tbCompletions_Assignments.CurrentLocatorID = tbLogin_Users.UserID " & _
                "WHERE DateCompleted is null and tbCompletions_Primary.Archived = 0 and LocateStatusID <> 25 " & _
                "and (?utility = -1 or UtilityID = ?utility) and (?locator = -1 or CurrentLocatorID = ?locator) ORDER BY ExcavationDate, RequestNumber"
            Dim command As New MySqlCommand(sql, New MySqlConnection(cnnServerConnection.ConnectionString))
            command.Parameters.AddWithValue("?utility", utilityId)
            command.Parameters.AddWithValue("?locator", locatorId)
            Dim outstanding As New DataTable
            Call New MySqlDataAdapter(command).Fill(outstanding)
            Return outstanding
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "CreateOutstandingReport: System was unable to complete the operation", "ERROR IN CreateOutstandingReport")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rate of one locate from tbBilling_Rates by locate type and the number of utilities on the
    ''' ticket (six and more share the six rate); -1 when it cannot be found.
    ''' </summary>
    Private Function GetBillingRate(ByVal utilityID As Integer, ByVal totalUtilities As Integer, ByVal locateType As String, ByVal rateType As RateType, Optional ByVal isProject As Boolean = False) As Double
        Try
            If IsNothing(BillingRates) Then LoadBillingRates()
            Dim lookupType As String
            Select Case locateType
                Case "NORMAL" : lookupType = "Standard"
                Case "AFTER HOURS EMERGENCY" : lookupType = "AE"
                Case "EMERGENCY", "SEWER LATERAL" : lookupType = "E"
                Case "PRIORITY" : lookupType = "PRIORITY"
                Case Else
                    MsgBox("Cannot compute billing rate, unknown type")
                    Return -1.0
            End Select
            Dim rates As DataRow = BillingRates.Select("type ='" & lookupType & "' and utilityID = " & utilityID)(0)
            Select Case rateType
                Case RateType.Units, RateType.UnmarkedClear
                    If totalUtilities = 0 Then Return 0.0
                    Dim counts() As String = {"One", "Two", "Three", "Four", "Five", "Six"}
                    Return CDbl(rates(If(isProject, "Project", "") & counts(Math.Min(totalUtilities, 6) - 1) & "Rate"))
                Case RateType.Other
                    Return CDbl(rates("OneOtherRate"))
                Case RateType.Curb
                    Return CDbl(rates("CurbStopORBox"))
                Case Else
                    Return CDbl(rates("Reassign"))
            End Select
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "GetBillingRate: System was unable to complete the operation", "ERROR IN GetBillingRate")
            Return -1.0
        End Try
    End Function

    Private Function DoesCountToIncreaseBillingRate(ByVal billingCat As Integer) As Boolean
        Return frmEVBENORInvoicing.DoesCountToIncreaseBillingRate(billingCat)
    End Function

    ''' <summary>
    ''' Incentive paid per unit from tbBilling_IncentiveRates (keyed by UtilityID): the office clear
    ''' rate for clears, else the One..Five rate for the number of utilities marked, from the
    ''' project or rural columns when the ticket is a project or its map reference rural.
    ''' </summary>
    Private Function GetIncentiveRate(ByVal rates As DataTable, ByVal utilityID As Integer, ByVal utilityCount As Integer, ByVal isRural As Boolean, ByVal isClear As Boolean, ByVal locateType As String, ByVal isProject As Boolean) As Double
        Dim rateRow As DataRow = rates.Rows.Find(utilityID)
        If rateRow Is Nothing OrElse (Not isClear AndAlso utilityCount < 1) Then Return 0.0
        Dim column As String
        If isClear Then
            column = "OfficeClear" & If(isRural, "Rural", "")
        Else
            column = {"One", "Two", "Three", "Four", "Five"}(Math.Min(utilityCount, 5) - 1) & "Rate" & If(isProject, "Project", If(isRural, "Rural", ""))
        End If
        If IsDBNull(rateRow(column)) Then Return 0.0
        Return CDbl(rateRow(column))
    End Function

    ''' <summary>
    ''' Clears (field clears, office clears, vacuums, curb boxes, unassumed clears) are paid at the
    ''' clear rate and do not raise the utility count; field clears of utility 73 are marks.
    ''' </summary>
    Private Function DoesCountToIncreaseIncentiveRate(ByVal billingCat As Integer, ByVal utilityID As Integer) As Boolean
        If billingCat = BillingCategories.FC Then Return utilityID = 73
        If billingCat = BillingCategories.OC Or billingCat = BillingCategories.V Or billingCat = BillingCategories.CB Or billingCat = BillingCategories.UnassumedFC Then Return False
        Return DoesCountToIncreaseBillingRate(billingCat)
    End Function

    Private Function GetLocArea(ByVal assignmentID As Integer, ByVal utilityID As Integer) As String
        Return frmEVBENORInvoicing.GetLocArea(assignmentID, utilityID)
    End Function

    ''' <summary>
    ''' Boundary of a GPS area, as (Latitude, Longitude) points in order, from Reports\GPSAreas.xml.
    ''' </summary>
    Private Function GetGPSArea(ByVal areaNumber As Integer) As PointF()
        Dim areas As New DataSet
        areas.ReadXml(Application.StartupPath & "\Reports\GPSAreas.xml")
        Return (From point As DataRow In areas.Tables("Point").Rows Where CInt(point("Area")) = areaNumber
                Select New PointF(CSng(point("Latitude")), CSng(point("Longitude")))).ToArray()
    End Function

End Class
