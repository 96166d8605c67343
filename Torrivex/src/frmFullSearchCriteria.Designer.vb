<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFullSearchCriteria
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFullSearchCriteria))
        Me.cbLate = New System.Windows.Forms.CheckBox
        Me.cbCompletedTickets = New System.Windows.Forms.CheckBox
        Me.cbOutstandingTickets = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.calLateCallDate = New System.Windows.Forms.DateTimePicker
        Me.calEarlyCallDate = New System.Windows.Forms.DateTimePicker
        Me.rbCallDateRange = New System.Windows.Forms.RadioButton
        Me.rbAnyCallDate = New System.Windows.Forms.RadioButton
        Me.lblFullSearch_CallDate = New System.Windows.Forms.Label
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lblFullSearch_Excavation = New System.Windows.Forms.Label
        Me.rbExavDateRange = New System.Windows.Forms.RadioButton
        Me.rbAnyExavDate = New System.Windows.Forms.RadioButton
        Me.rbCompDateRange = New System.Windows.Forms.RadioButton
        Me.rbAnyCompDate = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbMultiplePrimary = New System.Windows.Forms.CheckBox
        Me.cbLaterThan5Days = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClear = New System.Windows.Forms.Button
        Me.pnlRegion = New System.Windows.Forms.Panel
        Me.rbNotNiagara = New System.Windows.Forms.RadioButton
        Me.rbNiagara = New System.Windows.Forms.RadioButton
        Me.rbAllRegions = New System.Windows.Forms.RadioButton
        Me.lblRegion = New System.Windows.Forms.Label
        Me.txtSearchRequestNum = New System.Windows.Forms.TextBox
        Me.txtSearchWAP = New System.Windows.Forms.TextBox
        Me.lblFullSearch_Address = New System.Windows.Forms.Label
        Me.lblFullSearch_RequestNumber = New System.Windows.Forms.Label
        Me.txtSearchExcavator = New System.Windows.Forms.TextBox
        Me.txtSearchSubDivision = New System.Windows.Forms.TextBox
        Me.lblFullSearch_AssignedTo = New System.Windows.Forms.Label
        Me.txtSearchMapRef = New System.Windows.Forms.TextBox
        Me.lblFullSearch_SubDivision = New System.Windows.Forms.Label
        Me.lblFullSearch_MapReference = New System.Windows.Forms.Label
        Me.txtSearchAddress = New System.Windows.Forms.TextBox
        Me.lblFullSearch_WAP = New System.Windows.Forms.Label
        Me.txtLocateCrossStreet = New System.Windows.Forms.TextBox
        Me.lblFullSearch_LocateCross = New System.Windows.Forms.Label
        Me.cbLocators = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbLocateStatus = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbLocateType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbCallType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbCompletedBy = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTypeofWork = New System.Windows.Forms.TextBox
        Me.cbSubRegion = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblFullSearch_Civic = New System.Windows.Forms.Label
        Me.txtSearchCivic = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbUtility = New System.Windows.Forms.ComboBox
        Me.cbRegion = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblSubStatus = New System.Windows.Forms.Label
        Me.cbSubStatus = New System.Windows.Forms.ComboBox
        Me.cbRequestNumberExclude = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbWAPExclude = New System.Windows.Forms.CheckBox
        Me.cbCivicExclude = New System.Windows.Forms.CheckBox
        Me.cbStreetExclude = New System.Windows.Forms.CheckBox
        Me.cbExcavatorExclude = New System.Windows.Forms.CheckBox
        Me.cbSubRegionExclude = New System.Windows.Forms.CheckBox
        Me.cbRegionExclude = New System.Windows.Forms.CheckBox
        Me.cbSubDivisionExclude = New System.Windows.Forms.CheckBox
        Me.cbCrossStreetExclude = New System.Windows.Forms.CheckBox
        Me.cbMapRefExclude = New System.Windows.Forms.CheckBox
        Me.cbLocatorsExclude = New System.Windows.Forms.CheckBox
        Me.cbCompletedByExclude = New System.Windows.Forms.CheckBox
        Me.cbLocateStatusExclude = New System.Windows.Forms.CheckBox
        Me.cbSubStatusExclude = New System.Windows.Forms.CheckBox
        Me.lblFullSearch_BasicCritera = New System.Windows.Forms.GroupBox
        Me.lblCustomers = New System.Windows.Forms.Label
        Me.cbCustomers = New System.Windows.Forms.ComboBox
        Me.cbManagerAreaExclude = New System.Windows.Forms.CheckBox
        Me.cbManagerArea = New System.Windows.Forms.ComboBox
        Me.lblManagerArea = New System.Windows.Forms.Label
        Me.cbAreaExclude = New System.Windows.Forms.CheckBox
        Me.cbArea = New System.Windows.Forms.ComboBox
        Me.lblArea = New System.Windows.Forms.Label
        Me.cbUtilityExclude = New System.Windows.Forms.CheckBox
        Me.cbTypeOfWorkExclude = New System.Windows.Forms.CheckBox
        Me.cbCallTypeExclude = New System.Windows.Forms.CheckBox
        Me.cbTransTypeExclude = New System.Windows.Forms.CheckBox
        Me.calLateExavDate = New System.Windows.Forms.DateTimePicker
        Me.calEarlyExavDate = New System.Windows.Forms.DateTimePicker
        Me.calLateCompDate = New System.Windows.Forms.DateTimePicker
        Me.calEarlyCompDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.rbAnyTransDate = New System.Windows.Forms.RadioButton
        Me.calLateTransDate = New System.Windows.Forms.DateTimePicker
        Me.rbTransDateRange = New System.Windows.Forms.RadioButton
        Me.calEarlyTransDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.rbAnyEntryDate = New System.Windows.Forms.RadioButton
        Me.calLateEntryDate = New System.Windows.Forms.DateTimePicker
        Me.rbEntryDateRange = New System.Windows.Forms.RadioButton
        Me.calEarlyEntryDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.rbAnyOrgExavDate = New System.Windows.Forms.RadioButton
        Me.calLateOrgExavDate = New System.Windows.Forms.DateTimePicker
        Me.rbOrgExavDateRange = New System.Windows.Forms.RadioButton
        Me.calEarlyOrgExavDate = New System.Windows.Forms.DateTimePicker
        Me.rbToronto = New System.Windows.Forms.RadioButton
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlRegion.SuspendLayout()
        Me.lblFullSearch_BasicCritera.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbLate
        '
        resources.ApplyResources(Me.cbLate, "cbLate")
        Me.cbLate.Name = "cbLate"
        Me.cbLate.UseVisualStyleBackColor = True
        '
        'cbCompletedTickets
        '
        resources.ApplyResources(Me.cbCompletedTickets, "cbCompletedTickets")
        Me.cbCompletedTickets.Name = "cbCompletedTickets"
        Me.cbCompletedTickets.UseVisualStyleBackColor = True
        '
        'cbOutstandingTickets
        '
        resources.ApplyResources(Me.cbOutstandingTickets, "cbOutstandingTickets")
        Me.cbOutstandingTickets.Name = "cbOutstandingTickets"
        Me.cbOutstandingTickets.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.calLateCallDate)
        Me.GroupBox2.Controls.Add(Me.calEarlyCallDate)
        Me.GroupBox2.Controls.Add(Me.rbCallDateRange)
        Me.GroupBox2.Controls.Add(Me.rbAnyCallDate)
        Me.GroupBox2.Controls.Add(Me.lblFullSearch_CallDate)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'calLateCallDate
        '
        resources.ApplyResources(Me.calLateCallDate, "calLateCallDate")
        Me.calLateCallDate.Name = "calLateCallDate"
        '
        'calEarlyCallDate
        '
        resources.ApplyResources(Me.calEarlyCallDate, "calEarlyCallDate")
        Me.calEarlyCallDate.Name = "calEarlyCallDate"
        '
        'rbCallDateRange
        '
        Me.rbCallDateRange.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.rbCallDateRange, "rbCallDateRange")
        Me.rbCallDateRange.Name = "rbCallDateRange"
        '
        'rbAnyCallDate
        '
        Me.rbAnyCallDate.Checked = True
        Me.rbAnyCallDate.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.rbAnyCallDate, "rbAnyCallDate")
        Me.rbAnyCallDate.Name = "rbAnyCallDate"
        Me.rbAnyCallDate.TabStop = True
        '
        'lblFullSearch_CallDate
        '
        Me.lblFullSearch_CallDate.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        resources.ApplyResources(Me.lblFullSearch_CallDate, "lblFullSearch_CallDate")
        Me.lblFullSearch_CallDate.Name = "lblFullSearch_CallDate"
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdAccept, "cmdAccept")
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Name = "cmdAccept"
        Me.ToolTip1.SetToolTip(Me.cmdAccept, resources.GetString("cmdAccept.ToolTip"))
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lblFullSearch_Excavation
        '
        resources.ApplyResources(Me.lblFullSearch_Excavation, "lblFullSearch_Excavation")
        Me.lblFullSearch_Excavation.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.lblFullSearch_Excavation.Name = "lblFullSearch_Excavation"
        '
        'rbExavDateRange
        '
        resources.ApplyResources(Me.rbExavDateRange, "rbExavDateRange")
        Me.rbExavDateRange.ForeColor = System.Drawing.Color.Black
        Me.rbExavDateRange.Name = "rbExavDateRange"
        '
        'rbAnyExavDate
        '
        Me.rbAnyExavDate.Checked = True
        resources.ApplyResources(Me.rbAnyExavDate, "rbAnyExavDate")
        Me.rbAnyExavDate.ForeColor = System.Drawing.Color.Black
        Me.rbAnyExavDate.Name = "rbAnyExavDate"
        Me.rbAnyExavDate.TabStop = True
        '
        'rbCompDateRange
        '
        resources.ApplyResources(Me.rbCompDateRange, "rbCompDateRange")
        Me.rbCompDateRange.ForeColor = System.Drawing.Color.Black
        Me.rbCompDateRange.Name = "rbCompDateRange"
        '
        'rbAnyCompDate
        '
        Me.rbAnyCompDate.Checked = True
        resources.ApplyResources(Me.rbAnyCompDate, "rbAnyCompDate")
        Me.rbAnyCompDate.ForeColor = System.Drawing.Color.Black
        Me.rbAnyCompDate.Name = "rbAnyCompDate"
        Me.rbAnyCompDate.TabStop = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.Label6.Name = "Label6"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbMultiplePrimary)
        Me.Panel1.Controls.Add(Me.cbLaterThan5Days)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cbLate)
        Me.Panel1.Controls.Add(Me.cbCompletedTickets)
        Me.Panel1.Controls.Add(Me.cbOutstandingTickets)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cbMultiplePrimary
        '
        resources.ApplyResources(Me.cbMultiplePrimary, "cbMultiplePrimary")
        Me.cbMultiplePrimary.Name = "cbMultiplePrimary"
        Me.cbMultiplePrimary.UseVisualStyleBackColor = True
        '
        'cbLaterThan5Days
        '
        resources.ApplyResources(Me.cbLaterThan5Days, "cbLaterThan5Days")
        Me.cbLaterThan5Days.Name = "cbLaterThan5Days"
        Me.cbLaterThan5Days.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.Label9.Name = "Label9"
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdClear, "cmdClear")
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'pnlRegion
        '
        Me.pnlRegion.Controls.Add(Me.rbToronto)
        Me.pnlRegion.Controls.Add(Me.rbNotNiagara)
        Me.pnlRegion.Controls.Add(Me.rbNiagara)
        Me.pnlRegion.Controls.Add(Me.rbAllRegions)
        Me.pnlRegion.Controls.Add(Me.lblRegion)
        resources.ApplyResources(Me.pnlRegion, "pnlRegion")
        Me.pnlRegion.Name = "pnlRegion"
        '
        'rbNotNiagara
        '
        resources.ApplyResources(Me.rbNotNiagara, "rbNotNiagara")
        Me.rbNotNiagara.Name = "rbNotNiagara"
        Me.rbNotNiagara.UseVisualStyleBackColor = True
        '
        'rbNiagara
        '
        resources.ApplyResources(Me.rbNiagara, "rbNiagara")
        Me.rbNiagara.Name = "rbNiagara"
        Me.rbNiagara.UseVisualStyleBackColor = True
        '
        'rbAllRegions
        '
        resources.ApplyResources(Me.rbAllRegions, "rbAllRegions")
        Me.rbAllRegions.Checked = True
        Me.rbAllRegions.Name = "rbAllRegions"
        Me.rbAllRegions.TabStop = True
        Me.rbAllRegions.UseVisualStyleBackColor = True
        '
        'lblRegion
        '
        resources.ApplyResources(Me.lblRegion, "lblRegion")
        Me.lblRegion.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.lblRegion.Name = "lblRegion"
        '
        'txtSearchRequestNum
        '
        resources.ApplyResources(Me.txtSearchRequestNum, "txtSearchRequestNum")
        Me.txtSearchRequestNum.Name = "txtSearchRequestNum"
        '
        'txtSearchWAP
        '
        resources.ApplyResources(Me.txtSearchWAP, "txtSearchWAP")
        Me.txtSearchWAP.Name = "txtSearchWAP"
        '
        'lblFullSearch_Address
        '
        Me.lblFullSearch_Address.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_Address, "lblFullSearch_Address")
        Me.lblFullSearch_Address.Name = "lblFullSearch_Address"
        '
        'lblFullSearch_RequestNumber
        '
        Me.lblFullSearch_RequestNumber.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_RequestNumber, "lblFullSearch_RequestNumber")
        Me.lblFullSearch_RequestNumber.Name = "lblFullSearch_RequestNumber"
        '
        'txtSearchExcavator
        '
        resources.ApplyResources(Me.txtSearchExcavator, "txtSearchExcavator")
        Me.txtSearchExcavator.Name = "txtSearchExcavator"
        '
        'txtSearchSubDivision
        '
        resources.ApplyResources(Me.txtSearchSubDivision, "txtSearchSubDivision")
        Me.txtSearchSubDivision.Name = "txtSearchSubDivision"
        '
        'lblFullSearch_AssignedTo
        '
        Me.lblFullSearch_AssignedTo.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_AssignedTo, "lblFullSearch_AssignedTo")
        Me.lblFullSearch_AssignedTo.Name = "lblFullSearch_AssignedTo"
        '
        'txtSearchMapRef
        '
        resources.ApplyResources(Me.txtSearchMapRef, "txtSearchMapRef")
        Me.txtSearchMapRef.Name = "txtSearchMapRef"
        '
        'lblFullSearch_SubDivision
        '
        Me.lblFullSearch_SubDivision.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_SubDivision, "lblFullSearch_SubDivision")
        Me.lblFullSearch_SubDivision.Name = "lblFullSearch_SubDivision"
        '
        'lblFullSearch_MapReference
        '
        Me.lblFullSearch_MapReference.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_MapReference, "lblFullSearch_MapReference")
        Me.lblFullSearch_MapReference.Name = "lblFullSearch_MapReference"
        '
        'txtSearchAddress
        '
        resources.ApplyResources(Me.txtSearchAddress, "txtSearchAddress")
        Me.txtSearchAddress.Name = "txtSearchAddress"
        '
        'lblFullSearch_WAP
        '
        Me.lblFullSearch_WAP.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_WAP, "lblFullSearch_WAP")
        Me.lblFullSearch_WAP.Name = "lblFullSearch_WAP"
        '
        'txtLocateCrossStreet
        '
        resources.ApplyResources(Me.txtLocateCrossStreet, "txtLocateCrossStreet")
        Me.txtLocateCrossStreet.Name = "txtLocateCrossStreet"
        '
        'lblFullSearch_LocateCross
        '
        Me.lblFullSearch_LocateCross.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_LocateCross, "lblFullSearch_LocateCross")
        Me.lblFullSearch_LocateCross.Name = "lblFullSearch_LocateCross"
        '
        'cbLocators
        '
        Me.cbLocators.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbLocators.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocators.FormattingEnabled = True
        resources.ApplyResources(Me.cbLocators, "cbLocators")
        Me.cbLocators.Name = "cbLocators"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cbLocateStatus
        '
        Me.cbLocateStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbLocateStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocateStatus.FormattingEnabled = True
        resources.ApplyResources(Me.cbLocateStatus, "cbLocateStatus")
        Me.cbLocateStatus.Name = "cbLocateStatus"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cbLocateType
        '
        Me.cbLocateType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbLocateType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLocateType.FormattingEnabled = True
        resources.ApplyResources(Me.cbLocateType, "cbLocateType")
        Me.cbLocateType.Name = "cbLocateType"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cbCallType
        '
        Me.cbCallType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCallType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCallType.FormattingEnabled = True
        resources.ApplyResources(Me.cbCallType, "cbCallType")
        Me.cbCallType.Name = "cbCallType"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cbCompletedBy
        '
        Me.cbCompletedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCompletedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCompletedBy.FormattingEnabled = True
        resources.ApplyResources(Me.cbCompletedBy, "cbCompletedBy")
        Me.cbCompletedBy.Name = "cbCompletedBy"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'txtTypeofWork
        '
        resources.ApplyResources(Me.txtTypeofWork, "txtTypeofWork")
        Me.txtTypeofWork.Name = "txtTypeofWork"
        '
        'cbSubRegion
        '
        Me.cbSubRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbSubRegion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSubRegion.FormattingEnabled = True
        resources.ApplyResources(Me.cbSubRegion, "cbSubRegion")
        Me.cbSubRegion.Name = "cbSubRegion"
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'lblFullSearch_Civic
        '
        Me.lblFullSearch_Civic.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFullSearch_Civic, "lblFullSearch_Civic")
        Me.lblFullSearch_Civic.Name = "lblFullSearch_Civic"
        '
        'txtSearchCivic
        '
        resources.ApplyResources(Me.txtSearchCivic, "txtSearchCivic")
        Me.txtSearchCivic.Name = "txtSearchCivic"
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'cbUtility
        '
        Me.cbUtility.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbUtility.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbUtility.FormattingEnabled = True
        resources.ApplyResources(Me.cbUtility, "cbUtility")
        Me.cbUtility.Name = "cbUtility"
        '
        'cbRegion
        '
        Me.cbRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbRegion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbRegion.FormattingEnabled = True
        resources.ApplyResources(Me.cbRegion, "cbRegion")
        Me.cbRegion.Name = "cbRegion"
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'lblSubStatus
        '
        Me.lblSubStatus.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblSubStatus, "lblSubStatus")
        Me.lblSubStatus.Name = "lblSubStatus"
        '
        'cbSubStatus
        '
        Me.cbSubStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbSubStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSubStatus.FormattingEnabled = True
        resources.ApplyResources(Me.cbSubStatus, "cbSubStatus")
        Me.cbSubStatus.Name = "cbSubStatus"
        '
        'cbRequestNumberExclude
        '
        resources.ApplyResources(Me.cbRequestNumberExclude, "cbRequestNumberExclude")
        Me.cbRequestNumberExclude.Name = "cbRequestNumberExclude"
        Me.cbRequestNumberExclude.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'cbWAPExclude
        '
        resources.ApplyResources(Me.cbWAPExclude, "cbWAPExclude")
        Me.cbWAPExclude.Name = "cbWAPExclude"
        Me.cbWAPExclude.UseVisualStyleBackColor = True
        '
        'cbCivicExclude
        '
        resources.ApplyResources(Me.cbCivicExclude, "cbCivicExclude")
        Me.cbCivicExclude.Name = "cbCivicExclude"
        Me.cbCivicExclude.UseVisualStyleBackColor = True
        '
        'cbStreetExclude
        '
        resources.ApplyResources(Me.cbStreetExclude, "cbStreetExclude")
        Me.cbStreetExclude.Name = "cbStreetExclude"
        Me.cbStreetExclude.UseVisualStyleBackColor = True
        '
        'cbExcavatorExclude
        '
        resources.ApplyResources(Me.cbExcavatorExclude, "cbExcavatorExclude")
        Me.cbExcavatorExclude.Name = "cbExcavatorExclude"
        Me.cbExcavatorExclude.UseVisualStyleBackColor = True
        '
        'cbSubRegionExclude
        '
        resources.ApplyResources(Me.cbSubRegionExclude, "cbSubRegionExclude")
        Me.cbSubRegionExclude.Name = "cbSubRegionExclude"
        Me.cbSubRegionExclude.UseVisualStyleBackColor = True
        '
        'cbRegionExclude
        '
        resources.ApplyResources(Me.cbRegionExclude, "cbRegionExclude")
        Me.cbRegionExclude.Name = "cbRegionExclude"
        Me.cbRegionExclude.UseVisualStyleBackColor = True
        '
        'cbSubDivisionExclude
        '
        resources.ApplyResources(Me.cbSubDivisionExclude, "cbSubDivisionExclude")
        Me.cbSubDivisionExclude.Name = "cbSubDivisionExclude"
        Me.cbSubDivisionExclude.UseVisualStyleBackColor = True
        '
        'cbCrossStreetExclude
        '
        resources.ApplyResources(Me.cbCrossStreetExclude, "cbCrossStreetExclude")
        Me.cbCrossStreetExclude.Name = "cbCrossStreetExclude"
        Me.cbCrossStreetExclude.UseVisualStyleBackColor = True
        '
        'cbMapRefExclude
        '
        resources.ApplyResources(Me.cbMapRefExclude, "cbMapRefExclude")
        Me.cbMapRefExclude.Name = "cbMapRefExclude"
        Me.cbMapRefExclude.UseVisualStyleBackColor = True
        '
        'cbLocatorsExclude
        '
        resources.ApplyResources(Me.cbLocatorsExclude, "cbLocatorsExclude")
        Me.cbLocatorsExclude.Name = "cbLocatorsExclude"
        Me.cbLocatorsExclude.UseVisualStyleBackColor = True
        '
        'cbCompletedByExclude
        '
        resources.ApplyResources(Me.cbCompletedByExclude, "cbCompletedByExclude")
        Me.cbCompletedByExclude.Name = "cbCompletedByExclude"
        Me.cbCompletedByExclude.UseVisualStyleBackColor = True
        '
        'cbLocateStatusExclude
        '
        resources.ApplyResources(Me.cbLocateStatusExclude, "cbLocateStatusExclude")
        Me.cbLocateStatusExclude.Name = "cbLocateStatusExclude"
        Me.cbLocateStatusExclude.UseVisualStyleBackColor = True
        '
        'cbSubStatusExclude
        '
        resources.ApplyResources(Me.cbSubStatusExclude, "cbSubStatusExclude")
        Me.cbSubStatusExclude.Name = "cbSubStatusExclude"
        Me.cbSubStatusExclude.UseVisualStyleBackColor = True
        '
        'lblFullSearch_BasicCritera
        '
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblCustomers)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCustomers)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbManagerAreaExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbManagerArea)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblManagerArea)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbAreaExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbArea)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblArea)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbUtilityExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbTypeOfWorkExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCallTypeExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbTransTypeExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbSubStatusExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbLocateStatusExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCompletedByExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbLocatorsExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbMapRefExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCrossStreetExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbSubDivisionExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbRegionExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbSubRegionExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbExcavatorExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbStreetExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCivicExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbWAPExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label14)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbRequestNumberExclude)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbSubStatus)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblSubStatus)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label13)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbRegion)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbUtility)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label12)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchCivic)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_Civic)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label11)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbSubRegion)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtTypeofWork)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label10)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCompletedBy)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label5)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label4)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbCallType)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label3)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbLocateType)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label2)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbLocateStatus)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.Label1)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.cbLocators)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_LocateCross)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtLocateCrossStreet)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_WAP)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchAddress)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_MapReference)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_SubDivision)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchMapRef)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_AssignedTo)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchSubDivision)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchExcavator)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_RequestNumber)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.lblFullSearch_Address)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchWAP)
        Me.lblFullSearch_BasicCritera.Controls.Add(Me.txtSearchRequestNum)
        resources.ApplyResources(Me.lblFullSearch_BasicCritera, "lblFullSearch_BasicCritera")
        Me.lblFullSearch_BasicCritera.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.lblFullSearch_BasicCritera.Name = "lblFullSearch_BasicCritera"
        Me.lblFullSearch_BasicCritera.TabStop = False
        '
        'lblCustomers
        '
        Me.lblCustomers.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblCustomers, "lblCustomers")
        Me.lblCustomers.Name = "lblCustomers"
        '
        'cbCustomers
        '
        Me.cbCustomers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCustomers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCustomers.FormattingEnabled = True
        resources.ApplyResources(Me.cbCustomers, "cbCustomers")
        Me.cbCustomers.Name = "cbCustomers"
        '
        'cbManagerAreaExclude
        '
        resources.ApplyResources(Me.cbManagerAreaExclude, "cbManagerAreaExclude")
        Me.cbManagerAreaExclude.Name = "cbManagerAreaExclude"
        Me.cbManagerAreaExclude.UseVisualStyleBackColor = True
        '
        'cbManagerArea
        '
        Me.cbManagerArea.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbManagerArea.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbManagerArea.FormattingEnabled = True
        resources.ApplyResources(Me.cbManagerArea, "cbManagerArea")
        Me.cbManagerArea.Name = "cbManagerArea"
        '
        'lblManagerArea
        '
        Me.lblManagerArea.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblManagerArea, "lblManagerArea")
        Me.lblManagerArea.Name = "lblManagerArea"
        '
        'cbAreaExclude
        '
        resources.ApplyResources(Me.cbAreaExclude, "cbAreaExclude")
        Me.cbAreaExclude.Name = "cbAreaExclude"
        Me.cbAreaExclude.UseVisualStyleBackColor = True
        '
        'cbArea
        '
        Me.cbArea.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbArea.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbArea.FormattingEnabled = True
        resources.ApplyResources(Me.cbArea, "cbArea")
        Me.cbArea.Name = "cbArea"
        '
        'lblArea
        '
        Me.lblArea.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblArea, "lblArea")
        Me.lblArea.Name = "lblArea"
        '
        'cbUtilityExclude
        '
        resources.ApplyResources(Me.cbUtilityExclude, "cbUtilityExclude")
        Me.cbUtilityExclude.Name = "cbUtilityExclude"
        Me.cbUtilityExclude.UseVisualStyleBackColor = True
        '
        'cbTypeOfWorkExclude
        '
        resources.ApplyResources(Me.cbTypeOfWorkExclude, "cbTypeOfWorkExclude")
        Me.cbTypeOfWorkExclude.Name = "cbTypeOfWorkExclude"
        Me.cbTypeOfWorkExclude.UseVisualStyleBackColor = True
        '
        'cbCallTypeExclude
        '
        resources.ApplyResources(Me.cbCallTypeExclude, "cbCallTypeExclude")
        Me.cbCallTypeExclude.Name = "cbCallTypeExclude"
        Me.cbCallTypeExclude.UseVisualStyleBackColor = True
        '
        'cbTransTypeExclude
        '
        resources.ApplyResources(Me.cbTransTypeExclude, "cbTransTypeExclude")
        Me.cbTransTypeExclude.Name = "cbTransTypeExclude"
        Me.cbTransTypeExclude.UseVisualStyleBackColor = True
        '
        'calLateExavDate
        '
        resources.ApplyResources(Me.calLateExavDate, "calLateExavDate")
        Me.calLateExavDate.Name = "calLateExavDate"
        '
        'calEarlyExavDate
        '
        resources.ApplyResources(Me.calEarlyExavDate, "calEarlyExavDate")
        Me.calEarlyExavDate.Name = "calEarlyExavDate"
        '
        'calLateCompDate
        '
        resources.ApplyResources(Me.calLateCompDate, "calLateCompDate")
        Me.calLateCompDate.Name = "calLateCompDate"
        '
        'calEarlyCompDate
        '
        resources.ApplyResources(Me.calEarlyCompDate, "calEarlyCompDate")
        Me.calEarlyCompDate.Name = "calEarlyCompDate"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFullSearch_Excavation)
        Me.GroupBox1.Controls.Add(Me.rbAnyExavDate)
        Me.GroupBox1.Controls.Add(Me.calLateExavDate)
        Me.GroupBox1.Controls.Add(Me.rbExavDateRange)
        Me.GroupBox1.Controls.Add(Me.calEarlyExavDate)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.calLateCompDate)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.calEarlyCompDate)
        Me.GroupBox3.Controls.Add(Me.rbAnyCompDate)
        Me.GroupBox3.Controls.Add(Me.rbCompDateRange)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.rbAnyTransDate)
        Me.GroupBox4.Controls.Add(Me.calLateTransDate)
        Me.GroupBox4.Controls.Add(Me.rbTransDateRange)
        Me.GroupBox4.Controls.Add(Me.calEarlyTransDate)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.Label7.Name = "Label7"
        '
        'rbAnyTransDate
        '
        Me.rbAnyTransDate.Checked = True
        resources.ApplyResources(Me.rbAnyTransDate, "rbAnyTransDate")
        Me.rbAnyTransDate.ForeColor = System.Drawing.Color.Black
        Me.rbAnyTransDate.Name = "rbAnyTransDate"
        Me.rbAnyTransDate.TabStop = True
        '
        'calLateTransDate
        '
        resources.ApplyResources(Me.calLateTransDate, "calLateTransDate")
        Me.calLateTransDate.Name = "calLateTransDate"
        '
        'rbTransDateRange
        '
        resources.ApplyResources(Me.rbTransDateRange, "rbTransDateRange")
        Me.rbTransDateRange.ForeColor = System.Drawing.Color.Black
        Me.rbTransDateRange.Name = "rbTransDateRange"
        '
        'calEarlyTransDate
        '
        resources.ApplyResources(Me.calEarlyTransDate, "calEarlyTransDate")
        Me.calEarlyTransDate.Name = "calEarlyTransDate"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.rbAnyEntryDate)
        Me.GroupBox5.Controls.Add(Me.calLateEntryDate)
        Me.GroupBox5.Controls.Add(Me.rbEntryDateRange)
        Me.GroupBox5.Controls.Add(Me.calEarlyEntryDate)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.Label8.Name = "Label8"
        '
        'rbAnyEntryDate
        '
        Me.rbAnyEntryDate.Checked = True
        resources.ApplyResources(Me.rbAnyEntryDate, "rbAnyEntryDate")
        Me.rbAnyEntryDate.ForeColor = System.Drawing.Color.Black
        Me.rbAnyEntryDate.Name = "rbAnyEntryDate"
        Me.rbAnyEntryDate.TabStop = True
        '
        'calLateEntryDate
        '
        resources.ApplyResources(Me.calLateEntryDate, "calLateEntryDate")
        Me.calLateEntryDate.Name = "calLateEntryDate"
        '
        'rbEntryDateRange
        '
        resources.ApplyResources(Me.rbEntryDateRange, "rbEntryDateRange")
        Me.rbEntryDateRange.ForeColor = System.Drawing.Color.Black
        Me.rbEntryDateRange.Name = "rbEntryDateRange"
        '
        'calEarlyEntryDate
        '
        resources.ApplyResources(Me.calEarlyEntryDate, "calEarlyEntryDate")
        Me.calEarlyEntryDate.Name = "calEarlyEntryDate"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.rbAnyOrgExavDate)
        Me.GroupBox6.Controls.Add(Me.calLateOrgExavDate)
        Me.GroupBox6.Controls.Add(Me.rbOrgExavDateRange)
        Me.GroupBox6.Controls.Add(Me.calEarlyOrgExavDate)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(0, 101, 179)
        Me.Label15.Name = "Label15"
        '
        'rbAnyOrgExavDate
        '
        Me.rbAnyOrgExavDate.Checked = True
        resources.ApplyResources(Me.rbAnyOrgExavDate, "rbAnyOrgExavDate")
        Me.rbAnyOrgExavDate.ForeColor = System.Drawing.Color.Black
        Me.rbAnyOrgExavDate.Name = "rbAnyOrgExavDate"
        Me.rbAnyOrgExavDate.TabStop = True
        '
        'calLateOrgExavDate
        '
        resources.ApplyResources(Me.calLateOrgExavDate, "calLateOrgExavDate")
        Me.calLateOrgExavDate.Name = "calLateOrgExavDate"
        '
        'rbOrgExavDateRange
        '
        resources.ApplyResources(Me.rbOrgExavDateRange, "rbOrgExavDateRange")
        Me.rbOrgExavDateRange.ForeColor = System.Drawing.Color.Black
        Me.rbOrgExavDateRange.Name = "rbOrgExavDateRange"
        '
        'calEarlyOrgExavDate
        '
        resources.ApplyResources(Me.calEarlyOrgExavDate, "calEarlyOrgExavDate")
        Me.calEarlyOrgExavDate.Name = "calEarlyOrgExavDate"
        '
        'rbToronto
        '
        resources.ApplyResources(Me.rbToronto, "rbToronto")
        Me.rbToronto.Name = "rbToronto"
        Me.rbToronto.UseVisualStyleBackColor = True
        '
        'frmFullSearchCriteria
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnlRegion)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.lblFullSearch_BasicCritera)
        Me.Name = "frmFullSearchCriteria"
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlRegion.ResumeLayout(False)
        Me.pnlRegion.PerformLayout()
        Me.lblFullSearch_BasicCritera.ResumeLayout(False)
        Me.lblFullSearch_BasicCritera.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFullSearch_CallDate As System.Windows.Forms.Label
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents rbAnyCallDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbCallDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents lblFullSearch_Excavation As System.Windows.Forms.Label
    Friend WithEvents rbExavDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnyExavDate As System.Windows.Forms.RadioButton
    Friend WithEvents cbOutstandingTickets As System.Windows.Forms.CheckBox
    Friend WithEvents cbCompletedTickets As System.Windows.Forms.CheckBox
    Friend WithEvents cbLate As System.Windows.Forms.CheckBox
    Friend WithEvents rbCompDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnyCompDate As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbLaterThan5Days As System.Windows.Forms.CheckBox
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents pnlRegion As System.Windows.Forms.Panel
    Friend WithEvents rbNotNiagara As System.Windows.Forms.RadioButton
    Friend WithEvents rbNiagara As System.Windows.Forms.RadioButton
    Friend WithEvents rbAllRegions As System.Windows.Forms.RadioButton
    Friend WithEvents txtSearchRequestNum As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchWAP As System.Windows.Forms.TextBox
    Friend WithEvents lblFullSearch_Address As System.Windows.Forms.Label
    Friend WithEvents lblFullSearch_RequestNumber As System.Windows.Forms.Label
    Friend WithEvents txtSearchExcavator As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchSubDivision As System.Windows.Forms.TextBox
    Friend WithEvents lblFullSearch_AssignedTo As System.Windows.Forms.Label
    Friend WithEvents txtSearchMapRef As System.Windows.Forms.TextBox
    Friend WithEvents lblFullSearch_SubDivision As System.Windows.Forms.Label
    Friend WithEvents lblFullSearch_MapReference As System.Windows.Forms.Label
    Friend WithEvents txtSearchAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblFullSearch_WAP As System.Windows.Forms.Label
    Friend WithEvents txtLocateCrossStreet As System.Windows.Forms.TextBox
    Friend WithEvents lblFullSearch_LocateCross As System.Windows.Forms.Label
    Friend WithEvents cbLocators As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbLocateStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbLocateType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbCallType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbCompletedBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTypeofWork As System.Windows.Forms.TextBox
    Friend WithEvents cbSubRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblFullSearch_Civic As System.Windows.Forms.Label
    Friend WithEvents txtSearchCivic As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbUtility As System.Windows.Forms.ComboBox
    Friend WithEvents cbRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblSubStatus As System.Windows.Forms.Label
    Friend WithEvents cbSubStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cbRequestNumberExclude As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbWAPExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbCivicExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbStreetExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbExcavatorExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbSubRegionExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbRegionExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbSubDivisionExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbCrossStreetExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbMapRefExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbLocatorsExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbCompletedByExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbLocateStatusExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbSubStatusExclude As System.Windows.Forms.CheckBox
    Friend WithEvents lblFullSearch_BasicCritera As System.Windows.Forms.GroupBox
    Friend WithEvents cbUtilityExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbTypeOfWorkExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbCallTypeExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbTransTypeExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbManagerAreaExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbManagerArea As System.Windows.Forms.ComboBox
    Friend WithEvents lblManagerArea As System.Windows.Forms.Label
    Friend WithEvents cbAreaExclude As System.Windows.Forms.CheckBox
    Friend WithEvents cbArea As System.Windows.Forms.ComboBox
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblCustomers As System.Windows.Forms.Label
    Friend WithEvents cbCustomers As System.Windows.Forms.ComboBox
    Friend WithEvents cbMultiplePrimary As System.Windows.Forms.CheckBox
    Friend WithEvents calEarlyCallDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents calLateCompDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents calEarlyCompDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents calLateExavDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents calEarlyExavDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents calLateCallDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbAnyTransDate As System.Windows.Forms.RadioButton
    Friend WithEvents calLateTransDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbTransDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents calEarlyTransDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rbAnyEntryDate As System.Windows.Forms.RadioButton
    Friend WithEvents calLateEntryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbEntryDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents calEarlyEntryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents rbAnyOrgExavDate As System.Windows.Forms.RadioButton
    Friend WithEvents calLateOrgExavDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbOrgExavDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents calEarlyOrgExavDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbToronto As System.Windows.Forms.RadioButton
    Friend WithEvents lblRegion As System.Windows.Forms.Label
End Class
