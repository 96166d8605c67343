Partial Class frmPrivateField
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbEntryContents = New System.Windows.Forms.GroupBox()
        Me.UtilityGroupBox = New System.Windows.Forms.GroupBox()
        Me.UtilityComboBox = New System.Windows.Forms.ComboBox()
        Me.gbBilling = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkPrePaid = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBillingAmount = New System.Windows.Forms.TextBox()
        Me.radBillingVar = New System.Windows.Forms.RadioButton()
        Me.radBillingFlat = New System.Windows.Forms.RadioButton()
        Me.gbLocateType = New System.Windows.Forms.GroupBox()
        Me.rbBellSurvey = New System.Windows.Forms.RadioButton()
        Me.rbEVBENORLocate = New System.Windows.Forms.RadioButton()
        Me.cmdCustomerManager = New System.Windows.Forms.Button()
        Me.calAppointmentDate = New ComponentGo.Calendars.Calendar()
        Me.calExcavationDate = New ComponentGo.Calendars.Calendar()
        Me.calCallDate = New ComponentGo.Calendars.Calendar()
        Me.lblPrivateEntry_CustomerDetails = New System.Windows.Forms.GroupBox()
        Me.radbtnManEtryCustomers = New System.Windows.Forms.RadioButton()
        Me.radbtnAllCustomers = New System.Windows.Forms.RadioButton()
        Me.PhoneNumber2 = New System.Windows.Forms.MaskedTextBox()
        Me.PhoneNumber = New System.Windows.Forms.MaskedTextBox()
        Me.FaxNumber = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Email = New System.Windows.Forms.TextBox()
        Me.cbCustomerID = New System.Windows.Forms.ComboBox()
        Me.cbExcavatorID = New System.Windows.Forms.ComboBox()
        Me.lblPrivateEntry_InvoiceTo = New System.Windows.Forms.Label()
        Me.Phone2Extension = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_Ext2 = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_FaxNumber = New System.Windows.Forms.Label()
        Me.AlternateContact = New System.Windows.Forms.TextBox()
        Me.CallerName = New System.Windows.Forms.TextBox()
        Me.PhoneExtension = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_FieldEntry = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_ContactName = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_Customer = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_FieldNumber = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_Ext1 = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_PhoneNumber = New System.Windows.Forms.Label()
        Me.gbMiscellaneousDetails = New System.Windows.Forms.GroupBox()
        Me.bDirectionalDrilling = New System.Windows.Forms.CheckBox()
        Me.bHandDig = New System.Windows.Forms.CheckBox()
        Me.bMachineDig = New System.Windows.Forms.CheckBox()
        Me.bPreMarked = New System.Windows.Forms.CheckBox()
        Me.bPublicProperty = New System.Windows.Forms.CheckBox()
        Me.bPrivateProperty = New System.Windows.Forms.CheckBox()
        Me.bMarkandFax = New System.Windows.Forms.CheckBox()
        Me.bAreaNotMarked = New System.Windows.Forms.CheckBox()
        Me.lblPrivateEntry_WordDetails = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtMileage = New System.Windows.Forms.TextBox()
        Me.MetrolinksNum = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CostCodeNum = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.JobNum = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Remarks = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_Remarks = New System.Windows.Forms.Label()
        Me.Typeofwork = New System.Windows.Forms.TextBox()
        Me.WorkDoneFor = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_TypeOfWork = New System.Windows.Forms.Label()
        Me.PONum = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_WorkDone = New System.Windows.Forms.Label()
        Me.ProjectNum = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_ExtentOfWork = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_SecondCrossStreet = New System.Windows.Forms.Label()
        Me.ExtentOfWork = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_LocateCrossStreet = New System.Windows.Forms.Label()
        Me.CallDate = New System.Windows.Forms.TextBox()
        Me.bSiteMeetRequired = New System.Windows.Forms.CheckBox()
        Me.lblPrivateEntry_CallDate = New System.Windows.Forms.Label()
        Me.ExcavationDate = New System.Windows.Forms.TextBox()
        Me.AppointmentDate = New System.Windows.Forms.TextBox()
        Me.MeetLocation = New System.Windows.Forms.TextBox()
        Me.cmdCancelAppointment = New System.Windows.Forms.Button()
        Me.lblPrivateEntry_MeetLocation = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_AppointmentDate = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_ExcavationDate = New System.Windows.Forms.Label()
        Me.cmdChangeAppointment = New System.Windows.Forms.Button()
        Me.lblPrivateEntry_LocateAddress = New System.Windows.Forms.GroupBox()
        Me.StreetName = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_StreetName = New System.Windows.Forms.Label()
        Me.cbRegion = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LocateSubDivision = New System.Windows.Forms.TextBox()
        Me.cbSubRegion = New System.Windows.Forms.ComboBox()
        Me.LocateAddress = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_LocateAddress1 = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_SubDivision = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_LocateMunicipality = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAddAppointment = New System.Windows.Forms.Button()
        Me.btnClearUpdateOf = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUpdateOF = New System.Windows.Forms.TextBox()
        Me.gbEntryContents.SuspendLayout()
        Me.UtilityGroupBox.SuspendLayout()
        Me.gbBilling.SuspendLayout()
        Me.gbLocateType.SuspendLayout()
        Me.lblPrivateEntry_CustomerDetails.SuspendLayout()
        Me.gbMiscellaneousDetails.SuspendLayout()
        Me.lblPrivateEntry_WordDetails.SuspendLayout()
        Me.lblPrivateEntry_LocateAddress.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbEntryContents
        '
        Me.gbEntryContents.BackColor = System.Drawing.SystemColors.Control
        Me.gbEntryContents.Controls.Add(Me.UtilityGroupBox)
        Me.gbEntryContents.Controls.Add(Me.gbBilling)
        Me.gbEntryContents.Controls.Add(Me.gbLocateType)
        Me.gbEntryContents.Controls.Add(Me.cmdCustomerManager)
        Me.gbEntryContents.Controls.Add(Me.calAppointmentDate)
        Me.gbEntryContents.Controls.Add(Me.calExcavationDate)
        Me.gbEntryContents.Controls.Add(Me.calCallDate)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_CustomerDetails)
        Me.gbEntryContents.Controls.Add(Me.gbMiscellaneousDetails)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_WordDetails)
        Me.gbEntryContents.Controls.Add(Me.CallDate)
        Me.gbEntryContents.Controls.Add(Me.bSiteMeetRequired)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_CallDate)
        Me.gbEntryContents.Controls.Add(Me.ExcavationDate)
        Me.gbEntryContents.Controls.Add(Me.AppointmentDate)
        Me.gbEntryContents.Controls.Add(Me.MeetLocation)
        Me.gbEntryContents.Controls.Add(Me.cmdCancelAppointment)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_MeetLocation)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_AppointmentDate)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_ExcavationDate)
        Me.gbEntryContents.Controls.Add(Me.cmdChangeAppointment)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_LocateAddress)
        Me.gbEntryContents.Controls.Add(Me.cmdSave)
        Me.gbEntryContents.Controls.Add(Me.cmdExit)
        Me.gbEntryContents.Controls.Add(Me.cmdAddAppointment)
        Me.gbEntryContents.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEntryContents.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbEntryContents.Location = New System.Drawing.Point(6, 54)
        Me.gbEntryContents.Name = "gbEntryContents"
        Me.gbEntryContents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbEntryContents.Size = New System.Drawing.Size(888, 650)
        Me.gbEntryContents.TabIndex = 229
        Me.gbEntryContents.TabStop = False
        '
        'UtilityGroupBox
        '
        Me.UtilityGroupBox.Controls.Add(Me.UtilityComboBox)
        Me.UtilityGroupBox.ForeColor = System.Drawing.Color.Maroon
        Me.UtilityGroupBox.Location = New System.Drawing.Point(148, 416)
        Me.UtilityGroupBox.Name = "UtilityGroupBox"
        Me.UtilityGroupBox.Size = New System.Drawing.Size(296, 80)
        Me.UtilityGroupBox.TabIndex = 293
        Me.UtilityGroupBox.TabStop = False
        Me.UtilityGroupBox.Text = "Utility"
        '
        'UtilityComboBox
        '
        Me.UtilityComboBox.FormattingEnabled = True
        Me.UtilityComboBox.Location = New System.Drawing.Point(37, 32)
        Me.UtilityComboBox.Name = "UtilityComboBox"
        Me.UtilityComboBox.Size = New System.Drawing.Size(224, 22)
        Me.UtilityComboBox.TabIndex = 0
        '
        'gbBilling
        '
        Me.gbBilling.Controls.Add(Me.Label5)
        Me.gbBilling.Controls.Add(Me.chkPrePaid)
        Me.gbBilling.Controls.Add(Me.Label4)
        Me.gbBilling.Controls.Add(Me.txtBillingAmount)
        Me.gbBilling.Controls.Add(Me.radBillingVar)
        Me.gbBilling.Controls.Add(Me.radBillingFlat)
        Me.gbBilling.ForeColor = System.Drawing.Color.Maroon
        Me.gbBilling.Location = New System.Drawing.Point(148, 416)
        Me.gbBilling.Name = "gbBilling"
        Me.gbBilling.Size = New System.Drawing.Size(296, 80)
        Me.gbBilling.TabIndex = 290
        Me.gbBilling.TabStop = False
        Me.gbBilling.Text = "Billing"
        Me.gbBilling.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(92, 16)
        Me.Label5.TabIndex = 290
        Me.Label5.Text = "Billing Method:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkPrePaid
        '
        Me.chkPrePaid.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrePaid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrePaid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrePaid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPrePaid.Location = New System.Drawing.Point(216, 40)
        Me.chkPrePaid.Name = "chkPrePaid"
        Me.chkPrePaid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrePaid.Size = New System.Drawing.Size(72, 23)
        Me.chkPrePaid.TabIndex = 289
        Me.chkPrePaid.TabStop = False
        Me.chkPrePaid.Text = "Pre-Paid"
        Me.chkPrePaid.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(106, 18)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Amount (if Flat) $"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBillingAmount
        '
        Me.txtBillingAmount.Location = New System.Drawing.Point(120, 40)
        Me.txtBillingAmount.Name = "txtBillingAmount"
        Me.txtBillingAmount.Size = New System.Drawing.Size(72, 20)
        Me.txtBillingAmount.TabIndex = 2
        '
        'radBillingVar
        '
        Me.radBillingVar.AutoSize = True
        Me.radBillingVar.Checked = True
        Me.radBillingVar.ForeColor = System.Drawing.Color.Black
        Me.radBillingVar.Location = New System.Drawing.Point(176, 16)
        Me.radBillingVar.Name = "radBillingVar"
        Me.radBillingVar.Size = New System.Drawing.Size(108, 18)
        Me.radBillingVar.TabIndex = 1
        Me.radBillingVar.TabStop = True
        Me.radBillingVar.Text = "Variable (Time)"
        Me.radBillingVar.UseVisualStyleBackColor = True
        '
        'radBillingFlat
        '
        Me.radBillingFlat.AutoSize = True
        Me.radBillingFlat.ForeColor = System.Drawing.Color.Black
        Me.radBillingFlat.Location = New System.Drawing.Point(120, 16)
        Me.radBillingFlat.Name = "radBillingFlat"
        Me.radBillingFlat.Size = New System.Drawing.Size(44, 18)
        Me.radBillingFlat.TabIndex = 0
        Me.radBillingFlat.Text = "Flat"
        Me.radBillingFlat.UseVisualStyleBackColor = True
        '
        'gbLocateType
        '
        Me.gbLocateType.BackColor = System.Drawing.SystemColors.Control
        Me.gbLocateType.Controls.Add(Me.rbBellSurvey)
        Me.gbLocateType.Controls.Add(Me.rbEVBENORLocate)
        Me.gbLocateType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLocateType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbLocateType.Location = New System.Drawing.Point(4, 416)
        Me.gbLocateType.Name = "gbLocateType"
        Me.gbLocateType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbLocateType.Size = New System.Drawing.Size(136, 81)
        Me.gbLocateType.TabIndex = 289
        Me.gbLocateType.TabStop = False
        Me.gbLocateType.Text = "Locate Type"
        Me.gbLocateType.Visible = False
        '
        'rbBellSurvey
        '
        Me.rbBellSurvey.AutoSize = True
        Me.rbBellSurvey.ForeColor = System.Drawing.Color.Black
        Me.rbBellSurvey.Location = New System.Drawing.Point(22, 43)
        Me.rbBellSurvey.Name = "rbBellSurvey"
        Me.rbBellSurvey.Size = New System.Drawing.Size(119, 18)
        Me.rbBellSurvey.TabIndex = 1
        Me.rbBellSurvey.TabStop = True
        Me.rbBellSurvey.Text = "Sewer Lateral TB"
        Me.rbBellSurvey.UseVisualStyleBackColor = True
        '
        'rbEVBENORLocate
        '
        Me.rbEVBENORLocate.AutoSize = True
        Me.rbEVBENORLocate.Checked = True
        Me.rbEVBENORLocate.ForeColor = System.Drawing.Color.Black
        Me.rbEVBENORLocate.Location = New System.Drawing.Point(22, 19)
        Me.rbEVBENORLocate.Name = "rbEVBENORLocate"
        Me.rbEVBENORLocate.Size = New System.Drawing.Size(63, 18)
        Me.rbEVBENORLocate.TabIndex = 0
        Me.rbEVBENORLocate.TabStop = True
        Me.rbEVBENORLocate.Text = "Private"
        Me.rbEVBENORLocate.UseVisualStyleBackColor = True
        '
        'cmdCustomerManager
        '
        Me.cmdCustomerManager.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCustomerManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCustomerManager.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustomerManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCustomerManager.Location = New System.Drawing.Point(701, 593)
        Me.cmdCustomerManager.Name = "cmdCustomerManager"
        Me.cmdCustomerManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCustomerManager.Size = New System.Drawing.Size(176, 34)
        Me.cmdCustomerManager.TabIndex = 93
        Me.cmdCustomerManager.TabStop = False
        Me.cmdCustomerManager.Text = "Customer Manager"
        Me.cmdCustomerManager.UseVisualStyleBackColor = False
        '
        'calAppointmentDate
        '
        Me.calAppointmentDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calAppointmentDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calAppointmentDate.Location = New System.Drawing.Point(440, 60)
        Me.calAppointmentDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calAppointmentDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calAppointmentDate.Name = "calAppointmentDate"
        Me.calAppointmentDate.SelectedDate = New Date(2012, 4, 4, 14, 15, 59, 675)
        Me.calAppointmentDate.Size = New System.Drawing.Size(210, 168)
        Me.calAppointmentDate.TabIndex = 286
        '
        'calExcavationDate
        '
        Me.calExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calExcavationDate.Location = New System.Drawing.Point(223, 60)
        Me.calExcavationDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calExcavationDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.Name = "calExcavationDate"
        Me.calExcavationDate.SelectedDate = New Date(2012, 4, 4, 14, 15, 42, 749)
        Me.calExcavationDate.Size = New System.Drawing.Size(210, 168)
        Me.calExcavationDate.TabIndex = 285
        '
        'calCallDate
        '
        Me.calCallDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calCallDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calCallDate.Location = New System.Drawing.Point(7, 60)
        Me.calCallDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calCallDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calCallDate.Name = "calCallDate"
        Me.calCallDate.SelectedDate = New Date(2012, 4, 4, 14, 15, 28, 584)
        Me.calCallDate.Size = New System.Drawing.Size(210, 168)
        Me.calCallDate.TabIndex = 284
        '
        'lblPrivateEntry_CustomerDetails
        '
        Me.lblPrivateEntry_CustomerDetails.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.radbtnManEtryCustomers)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.radbtnAllCustomers)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.PhoneNumber2)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.PhoneNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.FaxNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.Label1)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.Email)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.cbCustomerID)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.cbExcavatorID)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_InvoiceTo)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.Phone2Extension)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_Ext2)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_FaxNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.AlternateContact)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.CallerName)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.PhoneExtension)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_FieldEntry)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_ContactName)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_Customer)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_FieldNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_Ext1)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.lblPrivateEntry_PhoneNumber)
        Me.lblPrivateEntry_CustomerDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_CustomerDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPrivateEntry_CustomerDetails.Location = New System.Drawing.Point(6, 495)
        Me.lblPrivateEntry_CustomerDetails.Name = "lblPrivateEntry_CustomerDetails"
        Me.lblPrivateEntry_CustomerDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_CustomerDetails.Size = New System.Drawing.Size(876, 95)
        Me.lblPrivateEntry_CustomerDetails.TabIndex = 281
        Me.lblPrivateEntry_CustomerDetails.TabStop = False
        Me.lblPrivateEntry_CustomerDetails.Text = "Customer Details"
        '
        'radbtnManEtryCustomers
        '
        Me.radbtnManEtryCustomers.AutoSize = True
        Me.radbtnManEtryCustomers.ForeColor = System.Drawing.Color.Black
        Me.radbtnManEtryCustomers.Location = New System.Drawing.Point(206, 10)
        Me.radbtnManEtryCustomers.Name = "radbtnManEtryCustomers"
        Me.radbtnManEtryCustomers.Size = New System.Drawing.Size(122, 18)
        Me.radbtnManEtryCustomers.TabIndex = 2
        Me.radbtnManEtryCustomers.TabStop = True
        Me.radbtnManEtryCustomers.Text = "Entered Manually "
        Me.radbtnManEtryCustomers.UseVisualStyleBackColor = True
        '
        'radbtnAllCustomers
        '
        Me.radbtnAllCustomers.AutoSize = True
        Me.radbtnAllCustomers.Checked = True
        Me.radbtnAllCustomers.ForeColor = System.Drawing.Color.Black
        Me.radbtnAllCustomers.Location = New System.Drawing.Point(146, 10)
        Me.radbtnAllCustomers.Name = "radbtnAllCustomers"
        Me.radbtnAllCustomers.Size = New System.Drawing.Size(39, 18)
        Me.radbtnAllCustomers.TabIndex = 2
        Me.radbtnAllCustomers.TabStop = True
        Me.radbtnAllCustomers.Text = "All"
        Me.radbtnAllCustomers.UseVisualStyleBackColor = True
        '
        'PhoneNumber2
        '
        Me.PhoneNumber2.Location = New System.Drawing.Point(440, 74)
        Me.PhoneNumber2.Mask = "(999)-000-0000"
        Me.PhoneNumber2.Name = "PhoneNumber2"
        Me.PhoneNumber2.Size = New System.Drawing.Size(100, 20)
        Me.PhoneNumber2.TabIndex = 292
        Me.PhoneNumber2.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Location = New System.Drawing.Point(440, 54)
        Me.PhoneNumber.Mask = "(999)-000-0000"
        Me.PhoneNumber.Name = "PhoneNumber"
        Me.PhoneNumber.Size = New System.Drawing.Size(100, 20)
        Me.PhoneNumber.TabIndex = 291
        Me.PhoneNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'FaxNumber
        '
        Me.FaxNumber.Location = New System.Drawing.Point(692, 74)
        Me.FaxNumber.Mask = "(999)-000-0000"
        Me.FaxNumber.Name = "FaxNumber"
        Me.FaxNumber.Size = New System.Drawing.Size(100, 20)
        Me.FaxNumber.TabIndex = 44
        Me.FaxNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(612, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Email:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Email
        '
        Me.Email.AcceptsReturn = True
        Me.Email.BackColor = System.Drawing.SystemColors.Window
        Me.Email.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Email.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Email.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Email.Location = New System.Drawing.Point(660, 50)
        Me.Email.MaxLength = 150
        Me.Email.Name = "Email"
        Me.Email.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Email.Size = New System.Drawing.Size(208, 20)
        Me.Email.TabIndex = 93
        '
        'cbCustomerID
        '
        Me.cbCustomerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCustomerID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCustomerID.Location = New System.Drawing.Point(440, 30)
        Me.cbCustomerID.Name = "cbCustomerID"
        Me.cbCustomerID.Size = New System.Drawing.Size(214, 22)
        Me.cbCustomerID.TabIndex = 15
        '
        'cbExcavatorID
        '
        Me.cbExcavatorID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExcavatorID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExcavatorID.Location = New System.Drawing.Point(98, 30)
        Me.cbExcavatorID.Name = "cbExcavatorID"
        Me.cbExcavatorID.Size = New System.Drawing.Size(234, 22)
        Me.cbExcavatorID.TabIndex = 12
        '
        'lblPrivateEntry_InvoiceTo
        '
        Me.lblPrivateEntry_InvoiceTo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_InvoiceTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_InvoiceTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_InvoiceTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_InvoiceTo.Location = New System.Drawing.Point(362, 35)
        Me.lblPrivateEntry_InvoiceTo.Name = "lblPrivateEntry_InvoiceTo"
        Me.lblPrivateEntry_InvoiceTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_InvoiceTo.Size = New System.Drawing.Size(72, 15)
        Me.lblPrivateEntry_InvoiceTo.TabIndex = 90
        Me.lblPrivateEntry_InvoiceTo.Text = "Invoice To:"
        Me.lblPrivateEntry_InvoiceTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Phone2Extension
        '
        Me.Phone2Extension.AcceptsReturn = True
        Me.Phone2Extension.BackColor = System.Drawing.SystemColors.Window
        Me.Phone2Extension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Phone2Extension.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Phone2Extension.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Phone2Extension.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Phone2Extension.Location = New System.Drawing.Point(552, 74)
        Me.Phone2Extension.MaxLength = 6
        Me.Phone2Extension.Name = "Phone2Extension"
        Me.Phone2Extension.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Phone2Extension.Size = New System.Drawing.Size(37, 20)
        Me.Phone2Extension.TabIndex = 19
        Me.Phone2Extension.Text = "PhoneExtension"
        '
        'lblPrivateEntry_Ext2
        '
        Me.lblPrivateEntry_Ext2.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_Ext2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_Ext2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_Ext2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_Ext2.Location = New System.Drawing.Point(540, 78)
        Me.lblPrivateEntry_Ext2.Name = "lblPrivateEntry_Ext2"
        Me.lblPrivateEntry_Ext2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_Ext2.Size = New System.Drawing.Size(13, 13)
        Me.lblPrivateEntry_Ext2.TabIndex = 88
        Me.lblPrivateEntry_Ext2.Text = "X:"
        Me.lblPrivateEntry_Ext2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_FaxNumber
        '
        Me.lblPrivateEntry_FaxNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_FaxNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_FaxNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_FaxNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_FaxNumber.Location = New System.Drawing.Point(604, 78)
        Me.lblPrivateEntry_FaxNumber.Name = "lblPrivateEntry_FaxNumber"
        Me.lblPrivateEntry_FaxNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_FaxNumber.Size = New System.Drawing.Size(84, 15)
        Me.lblPrivateEntry_FaxNumber.TabIndex = 86
        Me.lblPrivateEntry_FaxNumber.Text = "Fax Number:"
        Me.lblPrivateEntry_FaxNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AlternateContact
        '
        Me.AlternateContact.AcceptsReturn = True
        Me.AlternateContact.BackColor = System.Drawing.SystemColors.Window
        Me.AlternateContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AlternateContact.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AlternateContact.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AlternateContact.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AlternateContact.Location = New System.Drawing.Point(98, 74)
        Me.AlternateContact.MaxLength = 0
        Me.AlternateContact.Name = "AlternateContact"
        Me.AlternateContact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AlternateContact.Size = New System.Drawing.Size(234, 20)
        Me.AlternateContact.TabIndex = 14
        Me.AlternateContact.Text = "AlternateContact"
        '
        'CallerName
        '
        Me.CallerName.AcceptsReturn = True
        Me.CallerName.BackColor = System.Drawing.SystemColors.Window
        Me.CallerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CallerName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CallerName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CallerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CallerName.Location = New System.Drawing.Point(98, 54)
        Me.CallerName.MaxLength = 0
        Me.CallerName.Name = "CallerName"
        Me.CallerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CallerName.Size = New System.Drawing.Size(234, 20)
        Me.CallerName.TabIndex = 13
        Me.CallerName.Text = "CallerName"
        '
        'PhoneExtension
        '
        Me.PhoneExtension.AcceptsReturn = True
        Me.PhoneExtension.BackColor = System.Drawing.SystemColors.Window
        Me.PhoneExtension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PhoneExtension.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PhoneExtension.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneExtension.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PhoneExtension.Location = New System.Drawing.Point(552, 54)
        Me.PhoneExtension.MaxLength = 6
        Me.PhoneExtension.Name = "PhoneExtension"
        Me.PhoneExtension.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneExtension.Size = New System.Drawing.Size(37, 20)
        Me.PhoneExtension.TabIndex = 17
        Me.PhoneExtension.Text = "PhoneExtension"
        '
        'lblPrivateEntry_FieldEntry
        '
        Me.lblPrivateEntry_FieldEntry.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_FieldEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_FieldEntry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_FieldEntry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_FieldEntry.Location = New System.Drawing.Point(8, 75)
        Me.lblPrivateEntry_FieldEntry.Name = "lblPrivateEntry_FieldEntry"
        Me.lblPrivateEntry_FieldEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_FieldEntry.Size = New System.Drawing.Size(84, 15)
        Me.lblPrivateEntry_FieldEntry.TabIndex = 82
        Me.lblPrivateEntry_FieldEntry.Text = "Field Contact:"
        Me.lblPrivateEntry_FieldEntry.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_ContactName
        '
        Me.lblPrivateEntry_ContactName.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_ContactName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_ContactName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_ContactName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_ContactName.Location = New System.Drawing.Point(-10, 56)
        Me.lblPrivateEntry_ContactName.Name = "lblPrivateEntry_ContactName"
        Me.lblPrivateEntry_ContactName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_ContactName.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_ContactName.TabIndex = 81
        Me.lblPrivateEntry_ContactName.Text = "Contact Name:"
        Me.lblPrivateEntry_ContactName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_Customer
        '
        Me.lblPrivateEntry_Customer.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_Customer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_Customer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_Customer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_Customer.Location = New System.Drawing.Point(20, 35)
        Me.lblPrivateEntry_Customer.Name = "lblPrivateEntry_Customer"
        Me.lblPrivateEntry_Customer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_Customer.Size = New System.Drawing.Size(72, 15)
        Me.lblPrivateEntry_Customer.TabIndex = 80
        Me.lblPrivateEntry_Customer.Text = "Customer:"
        Me.lblPrivateEntry_Customer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_FieldNumber
        '
        Me.lblPrivateEntry_FieldNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_FieldNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_FieldNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_FieldNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_FieldNumber.Location = New System.Drawing.Point(350, 75)
        Me.lblPrivateEntry_FieldNumber.Name = "lblPrivateEntry_FieldNumber"
        Me.lblPrivateEntry_FieldNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_FieldNumber.Size = New System.Drawing.Size(84, 15)
        Me.lblPrivateEntry_FieldNumber.TabIndex = 79
        Me.lblPrivateEntry_FieldNumber.Text = "Field Number:"
        Me.lblPrivateEntry_FieldNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_Ext1
        '
        Me.lblPrivateEntry_Ext1.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_Ext1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_Ext1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_Ext1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_Ext1.Location = New System.Drawing.Point(540, 58)
        Me.lblPrivateEntry_Ext1.Name = "lblPrivateEntry_Ext1"
        Me.lblPrivateEntry_Ext1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_Ext1.Size = New System.Drawing.Size(13, 13)
        Me.lblPrivateEntry_Ext1.TabIndex = 78
        Me.lblPrivateEntry_Ext1.Text = "X:"
        Me.lblPrivateEntry_Ext1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_PhoneNumber
        '
        Me.lblPrivateEntry_PhoneNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_PhoneNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_PhoneNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_PhoneNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_PhoneNumber.Location = New System.Drawing.Point(332, 56)
        Me.lblPrivateEntry_PhoneNumber.Name = "lblPrivateEntry_PhoneNumber"
        Me.lblPrivateEntry_PhoneNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_PhoneNumber.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_PhoneNumber.TabIndex = 77
        Me.lblPrivateEntry_PhoneNumber.Text = "Phone Number:"
        Me.lblPrivateEntry_PhoneNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'gbMiscellaneousDetails
        '
        Me.gbMiscellaneousDetails.BackColor = System.Drawing.SystemColors.Control
        Me.gbMiscellaneousDetails.Controls.Add(Me.bDirectionalDrilling)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bHandDig)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bMachineDig)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPreMarked)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPublicProperty)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bPrivateProperty)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bMarkandFax)
        Me.gbMiscellaneousDetails.Controls.Add(Me.bAreaNotMarked)
        Me.gbMiscellaneousDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMiscellaneousDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbMiscellaneousDetails.Location = New System.Drawing.Point(6, 416)
        Me.gbMiscellaneousDetails.Name = "gbMiscellaneousDetails"
        Me.gbMiscellaneousDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbMiscellaneousDetails.Size = New System.Drawing.Size(438, 72)
        Me.gbMiscellaneousDetails.TabIndex = 279
        Me.gbMiscellaneousDetails.TabStop = False
        Me.gbMiscellaneousDetails.Text = "Details"
        Me.gbMiscellaneousDetails.Visible = False
        '
        'bDirectionalDrilling
        '
        Me.bDirectionalDrilling.BackColor = System.Drawing.SystemColors.Control
        Me.bDirectionalDrilling.Cursor = System.Windows.Forms.Cursors.Default
        Me.bDirectionalDrilling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bDirectionalDrilling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bDirectionalDrilling.Location = New System.Drawing.Point(112, 16)
        Me.bDirectionalDrilling.Name = "bDirectionalDrilling"
        Me.bDirectionalDrilling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bDirectionalDrilling.Size = New System.Drawing.Size(128, 23)
        Me.bDirectionalDrilling.TabIndex = 51
        Me.bDirectionalDrilling.TabStop = False
        Me.bDirectionalDrilling.Text = "Directional Drilling"
        Me.bDirectionalDrilling.UseVisualStyleBackColor = False
        '
        'bHandDig
        '
        Me.bHandDig.BackColor = System.Drawing.SystemColors.Control
        Me.bHandDig.Cursor = System.Windows.Forms.Cursors.Default
        Me.bHandDig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bHandDig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bHandDig.Location = New System.Drawing.Point(234, 42)
        Me.bHandDig.Name = "bHandDig"
        Me.bHandDig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bHandDig.Size = New System.Drawing.Size(77, 23)
        Me.bHandDig.TabIndex = 45
        Me.bHandDig.TabStop = False
        Me.bHandDig.Text = "Hand Dig"
        Me.bHandDig.UseVisualStyleBackColor = False
        '
        'bMachineDig
        '
        Me.bMachineDig.BackColor = System.Drawing.SystemColors.Control
        Me.bMachineDig.Cursor = System.Windows.Forms.Cursors.Default
        Me.bMachineDig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bMachineDig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bMachineDig.Location = New System.Drawing.Point(126, 44)
        Me.bMachineDig.Name = "bMachineDig"
        Me.bMachineDig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bMachineDig.Size = New System.Drawing.Size(96, 23)
        Me.bMachineDig.TabIndex = 43
        Me.bMachineDig.TabStop = False
        Me.bMachineDig.Text = "Machine Dig"
        Me.bMachineDig.UseVisualStyleBackColor = False
        '
        'bPreMarked
        '
        Me.bPreMarked.BackColor = System.Drawing.SystemColors.Control
        Me.bPreMarked.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPreMarked.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bPreMarked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPreMarked.Location = New System.Drawing.Point(240, 16)
        Me.bPreMarked.Name = "bPreMarked"
        Me.bPreMarked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPreMarked.Size = New System.Drawing.Size(90, 23)
        Me.bPreMarked.TabIndex = 44
        Me.bPreMarked.TabStop = False
        Me.bPreMarked.Text = "PreMarked"
        Me.bPreMarked.UseVisualStyleBackColor = False
        '
        'bPublicProperty
        '
        Me.bPublicProperty.BackColor = System.Drawing.SystemColors.Control
        Me.bPublicProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPublicProperty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bPublicProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPublicProperty.Location = New System.Drawing.Point(6, 18)
        Me.bPublicProperty.Name = "bPublicProperty"
        Me.bPublicProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPublicProperty.Size = New System.Drawing.Size(114, 18)
        Me.bPublicProperty.TabIndex = 50
        Me.bPublicProperty.TabStop = False
        Me.bPublicProperty.Text = "Public Property"
        Me.bPublicProperty.UseVisualStyleBackColor = False
        '
        'bPrivateProperty
        '
        Me.bPrivateProperty.BackColor = System.Drawing.SystemColors.Control
        Me.bPrivateProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.bPrivateProperty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bPrivateProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bPrivateProperty.Location = New System.Drawing.Point(6, 42)
        Me.bPrivateProperty.Name = "bPrivateProperty"
        Me.bPrivateProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bPrivateProperty.Size = New System.Drawing.Size(121, 26)
        Me.bPrivateProperty.TabIndex = 49
        Me.bPrivateProperty.TabStop = False
        Me.bPrivateProperty.Text = "Private Property"
        Me.bPrivateProperty.UseVisualStyleBackColor = False
        '
        'bMarkandFax
        '
        Me.bMarkandFax.BackColor = System.Drawing.SystemColors.Control
        Me.bMarkandFax.Cursor = System.Windows.Forms.Cursors.Default
        Me.bMarkandFax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bMarkandFax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bMarkandFax.Location = New System.Drawing.Point(336, 16)
        Me.bMarkandFax.Name = "bMarkandFax"
        Me.bMarkandFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bMarkandFax.Size = New System.Drawing.Size(101, 23)
        Me.bMarkandFax.TabIndex = 47
        Me.bMarkandFax.TabStop = False
        Me.bMarkandFax.Text = "Mark and Fax"
        Me.bMarkandFax.UseVisualStyleBackColor = False
        '
        'bAreaNotMarked
        '
        Me.bAreaNotMarked.BackColor = System.Drawing.SystemColors.Control
        Me.bAreaNotMarked.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAreaNotMarked.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bAreaNotMarked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAreaNotMarked.Location = New System.Drawing.Point(314, 46)
        Me.bAreaNotMarked.Name = "bAreaNotMarked"
        Me.bAreaNotMarked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAreaNotMarked.Size = New System.Drawing.Size(118, 18)
        Me.bAreaNotMarked.TabIndex = 48
        Me.bAreaNotMarked.TabStop = False
        Me.bAreaNotMarked.Text = "Area Not Marked"
        Me.bAreaNotMarked.UseVisualStyleBackColor = False
        '
        'lblPrivateEntry_WordDetails
        '
        Me.lblPrivateEntry_WordDetails.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label8)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.txtMileage)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.MetrolinksNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label11)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.CostCodeNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label10)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.JobNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label9)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Remarks)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_Remarks)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Typeofwork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.WorkDoneFor)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_TypeOfWork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.PONum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_WorkDone)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.ProjectNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_ExtentOfWork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_SecondCrossStreet)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.ExtentOfWork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_LocateCrossStreet)
        Me.lblPrivateEntry_WordDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_WordDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPrivateEntry_WordDetails.Location = New System.Drawing.Point(450, 233)
        Me.lblPrivateEntry_WordDetails.Name = "lblPrivateEntry_WordDetails"
        Me.lblPrivateEntry_WordDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_WordDetails.Size = New System.Drawing.Size(438, 264)
        Me.lblPrivateEntry_WordDetails.TabIndex = 274
        Me.lblPrivateEntry_WordDetails.TabStop = False
        Me.lblPrivateEntry_WordDetails.Text = "Work Details"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(211, 194)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Mileage:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMileage
        '
        Me.txtMileage.AcceptsReturn = True
        Me.txtMileage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMileage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMileage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMileage.Location = New System.Drawing.Point(313, 192)
        Me.txtMileage.MaxLength = 0
        Me.txtMileage.Name = "txtMileage"
        Me.txtMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMileage.Size = New System.Drawing.Size(120, 20)
        Me.txtMileage.TabIndex = 61
        '
        'MetrolinksNum
        '
        Me.MetrolinksNum.AcceptsReturn = True
        Me.MetrolinksNum.BackColor = System.Drawing.SystemColors.Window
        Me.MetrolinksNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MetrolinksNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MetrolinksNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetrolinksNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MetrolinksNum.Location = New System.Drawing.Point(313, 234)
        Me.MetrolinksNum.MaxLength = 0
        Me.MetrolinksNum.Name = "MetrolinksNum"
        Me.MetrolinksNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MetrolinksNum.Size = New System.Drawing.Size(120, 20)
        Me.MetrolinksNum.TabIndex = 59
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(214, 235)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(93, 15)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Metrolinks #:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CostCodeNum
        '
        Me.CostCodeNum.AcceptsReturn = True
        Me.CostCodeNum.BackColor = System.Drawing.SystemColors.Window
        Me.CostCodeNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CostCodeNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CostCodeNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CostCodeNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CostCodeNum.Location = New System.Drawing.Point(313, 213)
        Me.CostCodeNum.MaxLength = 0
        Me.CostCodeNum.Name = "CostCodeNum"
        Me.CostCodeNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CostCodeNum.Size = New System.Drawing.Size(120, 20)
        Me.CostCodeNum.TabIndex = 57
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(229, 214)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(78, 15)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Cost Code #:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'JobNum
        '
        Me.JobNum.AcceptsReturn = True
        Me.JobNum.BackColor = System.Drawing.SystemColors.Window
        Me.JobNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.JobNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.JobNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JobNum.Location = New System.Drawing.Point(102, 234)
        Me.JobNum.MaxLength = 0
        Me.JobNum.Name = "JobNum"
        Me.JobNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.JobNum.Size = New System.Drawing.Size(96, 20)
        Me.JobNum.TabIndex = 55
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(-67, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(165, 15)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Job #:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Remarks
        '
        Me.Remarks.AcceptsReturn = True
        Me.Remarks.BackColor = System.Drawing.SystemColors.Window
        Me.Remarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Remarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Remarks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Remarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Remarks.Location = New System.Drawing.Point(102, 116)
        Me.Remarks.MaxLength = 0
        Me.Remarks.Multiline = True
        Me.Remarks.Name = "Remarks"
        Me.Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Remarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Remarks.Size = New System.Drawing.Size(334, 46)
        Me.Remarks.TabIndex = 10
        Me.Remarks.Text = "Remarks"
        '
        'lblPrivateEntry_Remarks
        '
        Me.lblPrivateEntry_Remarks.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_Remarks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_Remarks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_Remarks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_Remarks.Location = New System.Drawing.Point(34, 121)
        Me.lblPrivateEntry_Remarks.Name = "lblPrivateEntry_Remarks"
        Me.lblPrivateEntry_Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_Remarks.Size = New System.Drawing.Size(60, 15)
        Me.lblPrivateEntry_Remarks.TabIndex = 42
        Me.lblPrivateEntry_Remarks.Text = "Remarks:"
        Me.lblPrivateEntry_Remarks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Typeofwork
        '
        Me.Typeofwork.AcceptsReturn = True
        Me.Typeofwork.BackColor = System.Drawing.SystemColors.Window
        Me.Typeofwork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Typeofwork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Typeofwork.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Typeofwork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Typeofwork.Location = New System.Drawing.Point(102, 16)
        Me.Typeofwork.MaxLength = 0
        Me.Typeofwork.Multiline = True
        Me.Typeofwork.Name = "Typeofwork"
        Me.Typeofwork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Typeofwork.Size = New System.Drawing.Size(334, 21)
        Me.Typeofwork.TabIndex = 6
        Me.Typeofwork.Text = "Typeofwork"
        '
        'WorkDoneFor
        '
        Me.WorkDoneFor.AcceptsReturn = True
        Me.WorkDoneFor.BackColor = System.Drawing.SystemColors.Window
        Me.WorkDoneFor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WorkDoneFor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.WorkDoneFor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WorkDoneFor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WorkDoneFor.Location = New System.Drawing.Point(102, 168)
        Me.WorkDoneFor.MaxLength = 0
        Me.WorkDoneFor.Name = "WorkDoneFor"
        Me.WorkDoneFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkDoneFor.Size = New System.Drawing.Size(334, 20)
        Me.WorkDoneFor.TabIndex = 7
        Me.WorkDoneFor.Text = "WorkDoneFor"
        '
        'lblPrivateEntry_TypeOfWork
        '
        Me.lblPrivateEntry_TypeOfWork.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_TypeOfWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_TypeOfWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_TypeOfWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_TypeOfWork.Location = New System.Drawing.Point(6, 16)
        Me.lblPrivateEntry_TypeOfWork.Name = "lblPrivateEntry_TypeOfWork"
        Me.lblPrivateEntry_TypeOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_TypeOfWork.Size = New System.Drawing.Size(90, 15)
        Me.lblPrivateEntry_TypeOfWork.TabIndex = 41
        Me.lblPrivateEntry_TypeOfWork.Text = "Type of Work:"
        Me.lblPrivateEntry_TypeOfWork.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PONum
        '
        Me.PONum.AcceptsReturn = True
        Me.PONum.BackColor = System.Drawing.SystemColors.Window
        Me.PONum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PONum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PONum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PONum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PONum.Location = New System.Drawing.Point(102, 213)
        Me.PONum.MaxLength = 0
        Me.PONum.Name = "PONum"
        Me.PONum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PONum.Size = New System.Drawing.Size(96, 20)
        Me.PONum.TabIndex = 5
        '
        'lblPrivateEntry_WorkDone
        '
        Me.lblPrivateEntry_WorkDone.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_WorkDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_WorkDone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_WorkDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_WorkDone.Location = New System.Drawing.Point(-7, 167)
        Me.lblPrivateEntry_WorkDone.Name = "lblPrivateEntry_WorkDone"
        Me.lblPrivateEntry_WorkDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_WorkDone.Size = New System.Drawing.Size(101, 18)
        Me.lblPrivateEntry_WorkDone.TabIndex = 40
        Me.lblPrivateEntry_WorkDone.Text = "Work Done For:"
        Me.lblPrivateEntry_WorkDone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProjectNum
        '
        Me.ProjectNum.AcceptsReturn = True
        Me.ProjectNum.BackColor = System.Drawing.SystemColors.Window
        Me.ProjectNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProjectNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ProjectNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProjectNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ProjectNum.Location = New System.Drawing.Point(102, 192)
        Me.ProjectNum.MaxLength = 0
        Me.ProjectNum.Name = "ProjectNum"
        Me.ProjectNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProjectNum.Size = New System.Drawing.Size(96, 20)
        Me.ProjectNum.TabIndex = 4
        '
        'lblPrivateEntry_ExtentOfWork
        '
        Me.lblPrivateEntry_ExtentOfWork.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_ExtentOfWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_ExtentOfWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_ExtentOfWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_ExtentOfWork.Location = New System.Drawing.Point(4, 46)
        Me.lblPrivateEntry_ExtentOfWork.Name = "lblPrivateEntry_ExtentOfWork"
        Me.lblPrivateEntry_ExtentOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_ExtentOfWork.Size = New System.Drawing.Size(90, 45)
        Me.lblPrivateEntry_ExtentOfWork.TabIndex = 38
        Me.lblPrivateEntry_ExtentOfWork.Text = "Project Description:"
        Me.lblPrivateEntry_ExtentOfWork.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_SecondCrossStreet
        '
        Me.lblPrivateEntry_SecondCrossStreet.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_SecondCrossStreet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_SecondCrossStreet.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_SecondCrossStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_SecondCrossStreet.Location = New System.Drawing.Point(-67, 213)
        Me.lblPrivateEntry_SecondCrossStreet.Name = "lblPrivateEntry_SecondCrossStreet"
        Me.lblPrivateEntry_SecondCrossStreet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_SecondCrossStreet.Size = New System.Drawing.Size(165, 15)
        Me.lblPrivateEntry_SecondCrossStreet.TabIndex = 17
        Me.lblPrivateEntry_SecondCrossStreet.Text = "PO #:"
        Me.lblPrivateEntry_SecondCrossStreet.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExtentOfWork
        '
        Me.ExtentOfWork.AcceptsReturn = True
        Me.ExtentOfWork.BackColor = System.Drawing.SystemColors.Window
        Me.ExtentOfWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtentOfWork.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ExtentOfWork.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtentOfWork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExtentOfWork.Location = New System.Drawing.Point(102, 43)
        Me.ExtentOfWork.MaxLength = 0
        Me.ExtentOfWork.Multiline = True
        Me.ExtentOfWork.Name = "ExtentOfWork"
        Me.ExtentOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtentOfWork.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExtentOfWork.Size = New System.Drawing.Size(334, 70)
        Me.ExtentOfWork.TabIndex = 9
        Me.ExtentOfWork.Text = "ExtentOfWork"
        '
        'lblPrivateEntry_LocateCrossStreet
        '
        Me.lblPrivateEntry_LocateCrossStreet.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_LocateCrossStreet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_LocateCrossStreet.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_LocateCrossStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_LocateCrossStreet.Location = New System.Drawing.Point(-30, 194)
        Me.lblPrivateEntry_LocateCrossStreet.Name = "lblPrivateEntry_LocateCrossStreet"
        Me.lblPrivateEntry_LocateCrossStreet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateCrossStreet.Size = New System.Drawing.Size(125, 15)
        Me.lblPrivateEntry_LocateCrossStreet.TabIndex = 16
        Me.lblPrivateEntry_LocateCrossStreet.Text = "Project #:"
        Me.lblPrivateEntry_LocateCrossStreet.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CallDate
        '
        Me.CallDate.AcceptsReturn = True
        Me.CallDate.BackColor = System.Drawing.SystemColors.Window
        Me.CallDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CallDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CallDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CallDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CallDate.Location = New System.Drawing.Point(30, 36)
        Me.CallDate.MaxLength = 20
        Me.CallDate.Name = "CallDate"
        Me.CallDate.ReadOnly = True
        Me.CallDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CallDate.Size = New System.Drawing.Size(138, 20)
        Me.CallDate.TabIndex = 270
        Me.CallDate.TabStop = False
        Me.CallDate.Text = "CallDate"
        '
        'bSiteMeetRequired
        '
        Me.bSiteMeetRequired.BackColor = System.Drawing.SystemColors.Control
        Me.bSiteMeetRequired.Cursor = System.Windows.Forms.Cursors.Default
        Me.bSiteMeetRequired.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bSiteMeetRequired.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bSiteMeetRequired.Location = New System.Drawing.Point(752, 192)
        Me.bSiteMeetRequired.Name = "bSiteMeetRequired"
        Me.bSiteMeetRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bSiteMeetRequired.Size = New System.Drawing.Size(134, 23)
        Me.bSiteMeetRequired.TabIndex = 46
        Me.bSiteMeetRequired.TabStop = False
        Me.bSiteMeetRequired.Text = "Site Meet Required"
        Me.bSiteMeetRequired.UseVisualStyleBackColor = False
        '
        'lblPrivateEntry_CallDate
        '
        Me.lblPrivateEntry_CallDate.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_CallDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_CallDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_CallDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_CallDate.Location = New System.Drawing.Point(30, 18)
        Me.lblPrivateEntry_CallDate.Name = "lblPrivateEntry_CallDate"
        Me.lblPrivateEntry_CallDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_CallDate.Size = New System.Drawing.Size(96, 15)
        Me.lblPrivateEntry_CallDate.TabIndex = 271
        Me.lblPrivateEntry_CallDate.Text = "Call Date:"
        Me.lblPrivateEntry_CallDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ExcavationDate
        '
        Me.ExcavationDate.AcceptsReturn = True
        Me.ExcavationDate.BackColor = System.Drawing.SystemColors.Window
        Me.ExcavationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExcavationDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ExcavationDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExcavationDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExcavationDate.Location = New System.Drawing.Point(240, 36)
        Me.ExcavationDate.MaxLength = 20
        Me.ExcavationDate.Name = "ExcavationDate"
        Me.ExcavationDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExcavationDate.Size = New System.Drawing.Size(138, 20)
        Me.ExcavationDate.TabIndex = 254
        Me.ExcavationDate.TabStop = False
        Me.ExcavationDate.Text = "ExcavationDate"
        '
        'AppointmentDate
        '
        Me.AppointmentDate.AcceptsReturn = True
        Me.AppointmentDate.BackColor = System.Drawing.SystemColors.Window
        Me.AppointmentDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AppointmentDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AppointmentDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AppointmentDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AppointmentDate.Location = New System.Drawing.Point(444, 36)
        Me.AppointmentDate.MaxLength = 20
        Me.AppointmentDate.Name = "AppointmentDate"
        Me.AppointmentDate.ReadOnly = True
        Me.AppointmentDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AppointmentDate.Size = New System.Drawing.Size(144, 20)
        Me.AppointmentDate.TabIndex = 255
        Me.AppointmentDate.TabStop = False
        Me.AppointmentDate.Text = "AppointmentDate"
        '
        'MeetLocation
        '
        Me.MeetLocation.AcceptsReturn = True
        Me.MeetLocation.BackColor = System.Drawing.SystemColors.Window
        Me.MeetLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MeetLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MeetLocation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeetLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MeetLocation.Location = New System.Drawing.Point(654, 54)
        Me.MeetLocation.MaxLength = 250
        Me.MeetLocation.Multiline = True
        Me.MeetLocation.Name = "MeetLocation"
        Me.MeetLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MeetLocation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MeetLocation.Size = New System.Drawing.Size(138, 78)
        Me.MeetLocation.TabIndex = 0
        Me.MeetLocation.TabStop = False
        '
        'cmdCancelAppointment
        '
        Me.cmdCancelAppointment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelAppointment.ForeColor = System.Drawing.Color.Black
        Me.cmdCancelAppointment.Location = New System.Drawing.Point(654, 180)
        Me.cmdCancelAppointment.Name = "cmdCancelAppointment"
        Me.cmdCancelAppointment.Size = New System.Drawing.Size(91, 36)
        Me.cmdCancelAppointment.TabIndex = 261
        Me.cmdCancelAppointment.TabStop = False
        Me.cmdCancelAppointment.Text = "Cancel Appointment"
        '
        'lblPrivateEntry_MeetLocation
        '
        Me.lblPrivateEntry_MeetLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_MeetLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_MeetLocation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_MeetLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_MeetLocation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPrivateEntry_MeetLocation.Location = New System.Drawing.Point(660, 18)
        Me.lblPrivateEntry_MeetLocation.Name = "lblPrivateEntry_MeetLocation"
        Me.lblPrivateEntry_MeetLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_MeetLocation.Size = New System.Drawing.Size(96, 30)
        Me.lblPrivateEntry_MeetLocation.TabIndex = 259
        Me.lblPrivateEntry_MeetLocation.Text = "Meet Location/ Information:"
        Me.lblPrivateEntry_MeetLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrivateEntry_AppointmentDate
        '
        Me.lblPrivateEntry_AppointmentDate.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_AppointmentDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_AppointmentDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_AppointmentDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_AppointmentDate.Location = New System.Drawing.Point(444, 18)
        Me.lblPrivateEntry_AppointmentDate.Name = "lblPrivateEntry_AppointmentDate"
        Me.lblPrivateEntry_AppointmentDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_AppointmentDate.Size = New System.Drawing.Size(126, 15)
        Me.lblPrivateEntry_AppointmentDate.TabIndex = 257
        Me.lblPrivateEntry_AppointmentDate.Text = "Appointment Date:"
        Me.lblPrivateEntry_AppointmentDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrivateEntry_ExcavationDate
        '
        Me.lblPrivateEntry_ExcavationDate.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_ExcavationDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_ExcavationDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_ExcavationDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_ExcavationDate.Location = New System.Drawing.Point(240, 18)
        Me.lblPrivateEntry_ExcavationDate.Name = "lblPrivateEntry_ExcavationDate"
        Me.lblPrivateEntry_ExcavationDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_ExcavationDate.Size = New System.Drawing.Size(96, 15)
        Me.lblPrivateEntry_ExcavationDate.TabIndex = 256
        Me.lblPrivateEntry_ExcavationDate.Text = "Excavation Date:"
        Me.lblPrivateEntry_ExcavationDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdChangeAppointment
        '
        Me.cmdChangeAppointment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangeAppointment.ForeColor = System.Drawing.Color.Black
        Me.cmdChangeAppointment.Location = New System.Drawing.Point(654, 138)
        Me.cmdChangeAppointment.Name = "cmdChangeAppointment"
        Me.cmdChangeAppointment.Size = New System.Drawing.Size(91, 36)
        Me.cmdChangeAppointment.TabIndex = 258
        Me.cmdChangeAppointment.TabStop = False
        Me.cmdChangeAppointment.Text = "Change Appointment"
        '
        'lblPrivateEntry_LocateAddress
        '
        Me.lblPrivateEntry_LocateAddress.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.StreetName)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.lblPrivateEntry_StreetName)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.cbRegion)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.Label2)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.LocateSubDivision)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.cbSubRegion)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.LocateAddress)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.lblPrivateEntry_LocateAddress1)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.lblPrivateEntry_SubDivision)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.lblPrivateEntry_LocateMunicipality)
        Me.lblPrivateEntry_LocateAddress.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_LocateAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPrivateEntry_LocateAddress.Location = New System.Drawing.Point(8, 233)
        Me.lblPrivateEntry_LocateAddress.Name = "lblPrivateEntry_LocateAddress"
        Me.lblPrivateEntry_LocateAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateAddress.Size = New System.Drawing.Size(438, 156)
        Me.lblPrivateEntry_LocateAddress.TabIndex = 9
        Me.lblPrivateEntry_LocateAddress.TabStop = False
        Me.lblPrivateEntry_LocateAddress.Text = "Locate Address"
        '
        'StreetName
        '
        Me.StreetName.AcceptsReturn = True
        Me.StreetName.BackColor = System.Drawing.SystemColors.Window
        Me.StreetName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StreetName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StreetName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StreetName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StreetName.Location = New System.Drawing.Point(144, 112)
        Me.StreetName.MaxLength = 0
        Me.StreetName.Name = "StreetName"
        Me.StreetName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StreetName.Size = New System.Drawing.Size(258, 20)
        Me.StreetName.TabIndex = 22
        Me.StreetName.Text = "StreetName"
        '
        'lblPrivateEntry_StreetName
        '
        Me.lblPrivateEntry_StreetName.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_StreetName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_StreetName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_StreetName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_StreetName.Location = New System.Drawing.Point(39, 112)
        Me.lblPrivateEntry_StreetName.Name = "lblPrivateEntry_StreetName"
        Me.lblPrivateEntry_StreetName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_StreetName.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_StreetName.TabIndex = 23
        Me.lblPrivateEntry_StreetName.Text = "Street Name:"
        Me.lblPrivateEntry_StreetName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRegion
        '
        Me.cbRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRegion.FormattingEnabled = True
        Me.cbRegion.Location = New System.Drawing.Point(144, 16)
        Me.cbRegion.Name = "cbRegion"
        Me.cbRegion.Size = New System.Drawing.Size(258, 22)
        Me.cbRegion.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(15, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(123, 15)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Region:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LocateSubDivision
        '
        Me.LocateSubDivision.AcceptsReturn = True
        Me.LocateSubDivision.BackColor = System.Drawing.SystemColors.Window
        Me.LocateSubDivision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LocateSubDivision.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.LocateSubDivision.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocateSubDivision.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LocateSubDivision.Location = New System.Drawing.Point(144, 72)
        Me.LocateSubDivision.MaxLength = 0
        Me.LocateSubDivision.Name = "LocateSubDivision"
        Me.LocateSubDivision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LocateSubDivision.Size = New System.Drawing.Size(258, 20)
        Me.LocateSubDivision.TabIndex = 19
        Me.LocateSubDivision.Text = "SubDivision"
        '
        'cbSubRegion
        '
        Me.cbSubRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubRegion.FormattingEnabled = True
        Me.cbSubRegion.Location = New System.Drawing.Point(144, 45)
        Me.cbSubRegion.Name = "cbSubRegion"
        Me.cbSubRegion.Size = New System.Drawing.Size(258, 22)
        Me.cbSubRegion.TabIndex = 18
        '
        'LocateAddress
        '
        Me.LocateAddress.AcceptsReturn = True
        Me.LocateAddress.BackColor = System.Drawing.SystemColors.Window
        Me.LocateAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LocateAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.LocateAddress.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocateAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LocateAddress.Location = New System.Drawing.Point(144, 92)
        Me.LocateAddress.MaxLength = 0
        Me.LocateAddress.Name = "LocateAddress"
        Me.LocateAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LocateAddress.Size = New System.Drawing.Size(258, 20)
        Me.LocateAddress.TabIndex = 3
        Me.LocateAddress.Text = "HouseNumber"
        '
        'lblPrivateEntry_LocateAddress1
        '
        Me.lblPrivateEntry_LocateAddress1.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_LocateAddress1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_LocateAddress1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_LocateAddress1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_LocateAddress1.Location = New System.Drawing.Point(39, 92)
        Me.lblPrivateEntry_LocateAddress1.Name = "lblPrivateEntry_LocateAddress1"
        Me.lblPrivateEntry_LocateAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateAddress1.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_LocateAddress1.TabIndex = 15
        Me.lblPrivateEntry_LocateAddress1.Text = "House Number:"
        Me.lblPrivateEntry_LocateAddress1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_SubDivision
        '
        Me.lblPrivateEntry_SubDivision.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_SubDivision.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_SubDivision.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_SubDivision.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_SubDivision.Location = New System.Drawing.Point(75, 72)
        Me.lblPrivateEntry_SubDivision.Name = "lblPrivateEntry_SubDivision"
        Me.lblPrivateEntry_SubDivision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_SubDivision.Size = New System.Drawing.Size(65, 15)
        Me.lblPrivateEntry_SubDivision.TabIndex = 14
        Me.lblPrivateEntry_SubDivision.Text = "Sub Div.:"
        Me.lblPrivateEntry_SubDivision.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_LocateMunicipality
        '
        Me.lblPrivateEntry_LocateMunicipality.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_LocateMunicipality.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_LocateMunicipality.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_LocateMunicipality.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_LocateMunicipality.Location = New System.Drawing.Point(17, 48)
        Me.lblPrivateEntry_LocateMunicipality.Name = "lblPrivateEntry_LocateMunicipality"
        Me.lblPrivateEntry_LocateMunicipality.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateMunicipality.Size = New System.Drawing.Size(123, 15)
        Me.lblPrivateEntry_LocateMunicipality.TabIndex = 13
        Me.lblPrivateEntry_LocateMunicipality.Text = "Locate Municipality:"
        Me.lblPrivateEntry_LocateMunicipality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(798, 90)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(78, 36)
        Me.cmdSave.TabIndex = 235
        Me.cmdSave.TabStop = False
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(798, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 36)
        Me.cmdExit.TabIndex = 233
        Me.cmdExit.TabStop = False
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAddAppointment
        '
        Me.cmdAddAppointment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAppointment.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAppointment.Location = New System.Drawing.Point(462, 60)
        Me.cmdAddAppointment.Name = "cmdAddAppointment"
        Me.cmdAddAppointment.Size = New System.Drawing.Size(98, 42)
        Me.cmdAddAppointment.TabIndex = 260
        Me.cmdAddAppointment.TabStop = False
        Me.cmdAddAppointment.Text = "Add &Appointment"
        '
        'btnClearUpdateOf
        '
        Me.btnClearUpdateOf.BackColor = System.Drawing.SystemColors.Control
        Me.btnClearUpdateOf.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClearUpdateOf.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearUpdateOf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClearUpdateOf.Location = New System.Drawing.Point(488, 28)
        Me.btnClearUpdateOf.Name = "btnClearUpdateOf"
        Me.btnClearUpdateOf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClearUpdateOf.Size = New System.Drawing.Size(48, 20)
        Me.btnClearUpdateOf.TabIndex = 296
        Me.btnClearUpdateOf.TabStop = False
        Me.btnClearUpdateOf.Text = "Clear"
        Me.btnClearUpdateOf.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(271, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(216, 15)
        Me.Label3.TabIndex = 297
        Me.Label3.Text = "Update Of Request Number"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUpdateOF
        '
        Me.txtUpdateOF.AcceptsReturn = True
        Me.txtUpdateOF.BackColor = System.Drawing.SystemColors.Window
        Me.txtUpdateOF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUpdateOF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUpdateOF.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdateOF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUpdateOF.Location = New System.Drawing.Point(271, 28)
        Me.txtUpdateOF.MaxLength = 20
        Me.txtUpdateOF.Name = "txtUpdateOF"
        Me.txtUpdateOF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUpdateOF.Size = New System.Drawing.Size(216, 20)
        Me.txtUpdateOF.TabIndex = 298
        Me.txtUpdateOF.TabStop = False
        '
        'frmPrivateField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(898, 681)
        Me.Controls.Add(Me.btnClearUpdateOf)
        Me.Controls.Add(Me.gbEntryContents)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUpdateOF)
        Me.Name = "frmPrivateField"
        Me.Text = "U2 Private Entry Screen"
        Me.gbEntryContents.ResumeLayout(False)
        Me.gbEntryContents.PerformLayout()
        Me.UtilityGroupBox.ResumeLayout(False)
        Me.gbBilling.ResumeLayout(False)
        Me.gbBilling.PerformLayout()
        Me.gbLocateType.ResumeLayout(False)
        Me.gbLocateType.PerformLayout()
        Me.lblPrivateEntry_CustomerDetails.ResumeLayout(False)
        Me.lblPrivateEntry_CustomerDetails.PerformLayout()
        Me.gbMiscellaneousDetails.ResumeLayout(False)
        Me.lblPrivateEntry_WordDetails.ResumeLayout(False)
        Me.lblPrivateEntry_WordDetails.PerformLayout()
        Me.lblPrivateEntry_LocateAddress.ResumeLayout(False)
        Me.lblPrivateEntry_LocateAddress.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
