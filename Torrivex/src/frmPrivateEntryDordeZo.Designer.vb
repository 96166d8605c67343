<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrivateEntryDordeZo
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

    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents imgDiv As System.Windows.Forms.PictureBox
    Public WithEvents lblPrivateEntry As System.Windows.Forms.Label
    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents ExcavationDate As System.Windows.Forms.TextBox
    Public WithEvents AppointmentDate As System.Windows.Forms.TextBox
    Public WithEvents MeetLocation As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancelAppointment As System.Windows.Forms.Button
    Public WithEvents lblPrivateEntry_MeetLocation As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_AppointmentDate As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_ExcavationDate As System.Windows.Forms.Label
    Friend WithEvents cmdChangeAppointment As System.Windows.Forms.Button
    Friend WithEvents cmdAddAppointment As System.Windows.Forms.Button
    Public WithEvents lblPrivateEntry_CallDate As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_WordDetails As System.Windows.Forms.GroupBox
    Public WithEvents Remarks As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_Remarks As System.Windows.Forms.Label
    Public WithEvents Typeofwork As System.Windows.Forms.TextBox
    Public WithEvents WorkDoneFor As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_TypeOfWork As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_WorkDone As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_ExtentOfWork As System.Windows.Forms.Label
    Public WithEvents ExtentOfWork As System.Windows.Forms.TextBox
    Public WithEvents CallDate As System.Windows.Forms.TextBox
    Public WithEvents bSiteMeetRequired As System.Windows.Forms.CheckBox
    Public WithEvents lblPrivateEntry_CustomerDetails As System.Windows.Forms.GroupBox
    Public WithEvents lblPrivateEntry_InvoiceTo As System.Windows.Forms.Label
    Public WithEvents Phone2Extension As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_Ext2 As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_FaxNumber As System.Windows.Forms.Label
    Public WithEvents PhoneExtension As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_FieldEntry As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_ContactName As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_Customer As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_FieldNumber As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_Ext1 As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_PhoneNumber As System.Windows.Forms.Label
    Public WithEvents gbEntryContents As System.Windows.Forms.GroupBox
    Public WithEvents CallerName As System.Windows.Forms.TextBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents AlternateContact As System.Windows.Forms.TextBox
    Friend WithEvents cbExcavatorID As System.Windows.Forms.ComboBox
    Friend WithEvents cbCustomerID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRegionManager As System.Windows.Forms.Button
    Friend WithEvents calAppointmentDate As Calendar
    Friend WithEvents calExcavationDate As Calendar
    Friend WithEvents calCallDate As Calendar
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Email As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_LocateAddress As System.Windows.Forms.GroupBox
    Friend WithEvents cbRegion As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents LocateSubDivision As System.Windows.Forms.TextBox
    Friend WithEvents cbSubRegion As System.Windows.Forms.ComboBox
    Public WithEvents LocateAddress As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_LocateAddress1 As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_SubDivision As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_LocateMunicipality As System.Windows.Forms.Label
    Friend WithEvents FaxNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PhoneNumber2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PhoneNumber As System.Windows.Forms.MaskedTextBox
    Public WithEvents PONum As System.Windows.Forms.TextBox
    Public WithEvents ProjectNum As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents StreetName As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_StreetName As System.Windows.Forms.Label
    Public WithEvents txtCrossRoad As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblMileage As System.Windows.Forms.Label
    Public WithEvents txtMileage As System.Windows.Forms.TextBox
    Public WithEvents MetrolinksNum As System.Windows.Forms.TextBox
    Public WithEvents lblMetro As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dpEndExcavationDate As System.Windows.Forms.DateTimePicker
    Public WithEvents chkGoTransitOther As System.Windows.Forms.CheckBox
    Public WithEvents chk3rdPartyLocates As System.Windows.Forms.CheckBox
    Public WithEvents chkWorkPlanSubmitted As System.Windows.Forms.CheckBox
    Public WithEvents chkPremarked As System.Windows.Forms.CheckBox
    Public WithEvents cmdCustomerManager As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.imgDiv = New System.Windows.Forms.PictureBox()
        Me.lblPrivateEntry = New System.Windows.Forms.Label()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.gbEntryContents = New System.Windows.Forms.GroupBox()
        Me.lblPrivateEntry_LocateAddress = New System.Windows.Forms.GroupBox()
        Me.txtCrossRoad = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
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
        Me.cmdRegionManager = New System.Windows.Forms.Button()
        Me.cmdCustomerManager = New System.Windows.Forms.Button()
        Me.calAppointmentDate = New Calendar()
        Me.calExcavationDate = New Calendar()
        Me.calCallDate = New Calendar()
        Me.lblPrivateEntry_CustomerDetails = New System.Windows.Forms.GroupBox()
        Me.PhoneNumber2 = New System.Windows.Forms.MaskedTextBox()
        Me.PhoneNumber = New System.Windows.Forms.MaskedTextBox()
        Me.FaxNumber = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbCustomerID = New System.Windows.Forms.ComboBox()
        Me.Email = New System.Windows.Forms.TextBox()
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
        Me.lblPrivateEntry_WordDetails = New System.Windows.Forms.GroupBox()
        Me.MetrolinksNum = New System.Windows.Forms.TextBox()
        Me.lblMetro = New System.Windows.Forms.Label()
        Me.lblMileage = New System.Windows.Forms.Label()
        Me.txtMileage = New System.Windows.Forms.TextBox()
        Me.PONum = New System.Windows.Forms.TextBox()
        Me.ProjectNum = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Remarks = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_Remarks = New System.Windows.Forms.Label()
        Me.Typeofwork = New System.Windows.Forms.TextBox()
        Me.WorkDoneFor = New System.Windows.Forms.TextBox()
        Me.lblPrivateEntry_TypeOfWork = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_WorkDone = New System.Windows.Forms.Label()
        Me.lblPrivateEntry_ExtentOfWork = New System.Windows.Forms.Label()
        Me.ExtentOfWork = New System.Windows.Forms.TextBox()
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
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAddAppointment = New System.Windows.Forms.Button()
        Me.dpEndExcavationDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkPremarked = New System.Windows.Forms.CheckBox()
        Me.chkWorkPlanSubmitted = New System.Windows.Forms.CheckBox()
        Me.chk3rdPartyLocates = New System.Windows.Forms.CheckBox()
        Me.chkGoTransitOther = New System.Windows.Forms.CheckBox()
        Me.Frame1.SuspendLayout()
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEntryContents.SuspendLayout()
        Me.lblPrivateEntry_LocateAddress.SuspendLayout()
        Me.lblPrivateEntry_CustomerDetails.SuspendLayout()
        Me.lblPrivateEntry_WordDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(192, 192, 192)
        Me.Frame1.Controls.Add(Me.imgDiv)
        Me.Frame1.Controls.Add(Me.lblPrivateEntry)
        Me.Frame1.Controls.Add(Me.imgLogo)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, -6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(930, 60)
        Me.Frame1.TabIndex = 3
        Me.Frame1.Text = "Frame1"
        '
        'imgDiv
        '
        Me.imgDiv.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgDiv.Location = New System.Drawing.Point(-12, 54)
        Me.imgDiv.Name = "imgDiv"
        Me.imgDiv.Size = New System.Drawing.Size(1020, 8)
        Me.imgDiv.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgDiv.TabIndex = 0
        Me.imgDiv.TabStop = False
        '
        'lblPrivateEntry
        '
        Me.lblPrivateEntry.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPrivateEntry.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry.ForeColor = System.Drawing.Color.Black
        Me.lblPrivateEntry.Location = New System.Drawing.Point(330, 18)
        Me.lblPrivateEntry.Name = "lblPrivateEntry"
        Me.lblPrivateEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry.Size = New System.Drawing.Size(256, 25)
        Me.lblPrivateEntry.TabIndex = 3
        Me.lblPrivateEntry.Text = "Private Entry Screen"
        Me.lblPrivateEntry.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgLogo.Location = New System.Drawing.Point(0, 4)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(61, 53)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLogo.TabIndex = 4
        Me.imgLogo.TabStop = False
        '
        'gbEntryContents
        '
        Me.gbEntryContents.BackColor = System.Drawing.SystemColors.Control
        Me.gbEntryContents.Controls.Add(Me.chkGoTransitOther)
        Me.gbEntryContents.Controls.Add(Me.chk3rdPartyLocates)
        Me.gbEntryContents.Controls.Add(Me.chkWorkPlanSubmitted)
        Me.gbEntryContents.Controls.Add(Me.chkPremarked)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_LocateAddress)
        Me.gbEntryContents.Controls.Add(Me.cmdRegionManager)
        Me.gbEntryContents.Controls.Add(Me.cmdCustomerManager)
        Me.gbEntryContents.Controls.Add(Me.calAppointmentDate)
        Me.gbEntryContents.Controls.Add(Me.calExcavationDate)
        Me.gbEntryContents.Controls.Add(Me.calCallDate)
        Me.gbEntryContents.Controls.Add(Me.lblPrivateEntry_CustomerDetails)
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
        Me.gbEntryContents.Controls.Add(Me.cmdSave)
        Me.gbEntryContents.Controls.Add(Me.cmdExit)
        Me.gbEntryContents.Controls.Add(Me.cmdAddAppointment)
        Me.gbEntryContents.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEntryContents.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
        Me.gbEntryContents.Location = New System.Drawing.Point(6, 54)
        Me.gbEntryContents.Name = "gbEntryContents"
        Me.gbEntryContents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbEntryContents.Size = New System.Drawing.Size(888, 626)
        Me.gbEntryContents.TabIndex = 229
        Me.gbEntryContents.TabStop = False
        '
        'lblPrivateEntry_LocateAddress
        '
        Me.lblPrivateEntry_LocateAddress.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.txtCrossRoad)
        Me.lblPrivateEntry_LocateAddress.Controls.Add(Me.Label7)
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
        Me.lblPrivateEntry_LocateAddress.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
        Me.lblPrivateEntry_LocateAddress.Location = New System.Drawing.Point(8, 233)
        Me.lblPrivateEntry_LocateAddress.Name = "lblPrivateEntry_LocateAddress"
        Me.lblPrivateEntry_LocateAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateAddress.Size = New System.Drawing.Size(438, 152)
        Me.lblPrivateEntry_LocateAddress.TabIndex = 287
        Me.lblPrivateEntry_LocateAddress.TabStop = False
        Me.lblPrivateEntry_LocateAddress.Text = "Locate Address"
        '
        'txtCrossRoad
        '
        Me.txtCrossRoad.BackColor = System.Drawing.SystemColors.Window
        Me.txtCrossRoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCrossRoad.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCrossRoad.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCrossRoad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCrossRoad.Location = New System.Drawing.Point(144, 130)
        Me.txtCrossRoad.MaxLength = 0
        Me.txtCrossRoad.Name = "txtCrossRoad"
        Me.txtCrossRoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCrossRoad.Size = New System.Drawing.Size(258, 20)
        Me.txtCrossRoad.TabIndex = 27
        Me.txtCrossRoad.Text = "TextBox1"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(0, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(140, 15)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Nearest Road Crossing:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StreetName
        '
        Me.StreetName.AcceptsReturn = True
        Me.StreetName.BackColor = System.Drawing.SystemColors.Window
        Me.StreetName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StreetName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StreetName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StreetName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StreetName.Location = New System.Drawing.Point(144, 109)
        Me.StreetName.MaxLength = 0
        Me.StreetName.Name = "StreetName"
        Me.StreetName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StreetName.Size = New System.Drawing.Size(258, 20)
        Me.StreetName.TabIndex = 24
        Me.StreetName.Text = "StreetName"
        '
        'lblPrivateEntry_StreetName
        '
        Me.lblPrivateEntry_StreetName.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_StreetName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_StreetName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_StreetName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_StreetName.Location = New System.Drawing.Point(39, 109)
        Me.lblPrivateEntry_StreetName.Name = "lblPrivateEntry_StreetName"
        Me.lblPrivateEntry_StreetName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_StreetName.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_StreetName.TabIndex = 25
        Me.lblPrivateEntry_StreetName.Text = "Street Name:"
        Me.lblPrivateEntry_StreetName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRegion
        '
        Me.cbRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRegion.FormattingEnabled = True
        Me.cbRegion.Location = New System.Drawing.Point(144, 13)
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
        Me.Label2.Location = New System.Drawing.Point(15, 16)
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
        Me.LocateSubDivision.Location = New System.Drawing.Point(144, 69)
        Me.LocateSubDivision.MaxLength = 0
        Me.LocateSubDivision.Name = "LocateSubDivision"
        Me.LocateSubDivision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LocateSubDivision.Size = New System.Drawing.Size(258, 20)
        Me.LocateSubDivision.TabIndex = 2
        Me.LocateSubDivision.Text = "SubDivision"
        '
        'cbSubRegion
        '
        Me.cbSubRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubRegion.FormattingEnabled = True
        Me.cbSubRegion.Location = New System.Drawing.Point(144, 42)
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
        Me.LocateAddress.Location = New System.Drawing.Point(144, 89)
        Me.LocateAddress.MaxLength = 0
        Me.LocateAddress.Name = "LocateAddress"
        Me.LocateAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LocateAddress.Size = New System.Drawing.Size(258, 20)
        Me.LocateAddress.TabIndex = 3
        Me.LocateAddress.Text = "LocateAddress"
        '
        'lblPrivateEntry_LocateAddress1
        '
        Me.lblPrivateEntry_LocateAddress1.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_LocateAddress1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_LocateAddress1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_LocateAddress1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_LocateAddress1.Location = New System.Drawing.Point(39, 89)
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
        Me.lblPrivateEntry_SubDivision.Location = New System.Drawing.Point(75, 69)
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
        Me.lblPrivateEntry_LocateMunicipality.Location = New System.Drawing.Point(17, 45)
        Me.lblPrivateEntry_LocateMunicipality.Name = "lblPrivateEntry_LocateMunicipality"
        Me.lblPrivateEntry_LocateMunicipality.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_LocateMunicipality.Size = New System.Drawing.Size(123, 15)
        Me.lblPrivateEntry_LocateMunicipality.TabIndex = 13
        Me.lblPrivateEntry_LocateMunicipality.Text = "Locate Municipality:"
        Me.lblPrivateEntry_LocateMunicipality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdRegionManager
        '
        Me.cmdRegionManager.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdRegionManager.ForeColor = System.Drawing.Color.Black
        Me.cmdRegionManager.Location = New System.Drawing.Point(544, 588)
        Me.cmdRegionManager.Name = "cmdRegionManager"
        Me.cmdRegionManager.Size = New System.Drawing.Size(124, 29)
        Me.cmdRegionManager.TabIndex = 20
        Me.cmdRegionManager.Text = "Region Manager"
        Me.cmdRegionManager.UseVisualStyleBackColor = False
        '
        'cmdCustomerManager
        '
        Me.cmdCustomerManager.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCustomerManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCustomerManager.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustomerManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCustomerManager.Location = New System.Drawing.Point(698, 589)
        Me.cmdCustomerManager.Name = "cmdCustomerManager"
        Me.cmdCustomerManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCustomerManager.Size = New System.Drawing.Size(176, 28)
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
        Me.calExcavationDate.SelectedDate = New Date(CType(0, Long))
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
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.PhoneNumber2)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.PhoneNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.FaxNumber)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.Label1)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.cbCustomerID)
        Me.lblPrivateEntry_CustomerDetails.Controls.Add(Me.Email)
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
        Me.lblPrivateEntry_CustomerDetails.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
        Me.lblPrivateEntry_CustomerDetails.Location = New System.Drawing.Point(6, 495)
        Me.lblPrivateEntry_CustomerDetails.Name = "lblPrivateEntry_CustomerDetails"
        Me.lblPrivateEntry_CustomerDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_CustomerDetails.Size = New System.Drawing.Size(876, 88)
        Me.lblPrivateEntry_CustomerDetails.TabIndex = 281
        Me.lblPrivateEntry_CustomerDetails.TabStop = False
        Me.lblPrivateEntry_CustomerDetails.Text = "Customer Details"
        '
        'PhoneNumber2
        '
        Me.PhoneNumber2.Location = New System.Drawing.Point(444, 56)
        Me.PhoneNumber2.Mask = "(999)-000-0000"
        Me.PhoneNumber2.Name = "PhoneNumber2"
        Me.PhoneNumber2.Size = New System.Drawing.Size(100, 20)
        Me.PhoneNumber2.TabIndex = 15
        Me.PhoneNumber2.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Location = New System.Drawing.Point(444, 36)
        Me.PhoneNumber.Mask = "(999)-000-0000"
        Me.PhoneNumber.Name = "PhoneNumber"
        Me.PhoneNumber.Size = New System.Drawing.Size(100, 20)
        Me.PhoneNumber.TabIndex = 12
        Me.PhoneNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'FaxNumber
        '
        Me.FaxNumber.Location = New System.Drawing.Point(672, 56)
        Me.FaxNumber.Mask = "(999)-000-0000"
        Me.FaxNumber.Name = "FaxNumber"
        Me.FaxNumber.Size = New System.Drawing.Size(100, 20)
        Me.FaxNumber.TabIndex = 16
        Me.FaxNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(624, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 288
        Me.Label1.Text = "Email:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbCustomerID
        '
        Me.cbCustomerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCustomerID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCustomerID.Location = New System.Drawing.Point(444, 12)
        Me.cbCustomerID.Name = "cbCustomerID"
        Me.cbCustomerID.Size = New System.Drawing.Size(180, 22)
        Me.cbCustomerID.TabIndex = 15
        Me.cbCustomerID.Visible = False
        '
        'Email
        '
        Me.Email.AcceptsReturn = True
        Me.Email.BackColor = System.Drawing.SystemColors.Window
        Me.Email.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Email.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Email.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Email.Location = New System.Drawing.Point(672, 36)
        Me.Email.MaxLength = 150
        Me.Email.Name = "Email"
        Me.Email.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Email.Size = New System.Drawing.Size(200, 20)
        Me.Email.TabIndex = 13
        '
        'cbExcavatorID
        '
        Me.cbExcavatorID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExcavatorID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExcavatorID.Location = New System.Drawing.Point(102, 12)
        Me.cbExcavatorID.Name = "cbExcavatorID"
        Me.cbExcavatorID.Size = New System.Drawing.Size(234, 22)
        Me.cbExcavatorID.TabIndex = 10
        '
        'lblPrivateEntry_InvoiceTo
        '
        Me.lblPrivateEntry_InvoiceTo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_InvoiceTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_InvoiceTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_InvoiceTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_InvoiceTo.Location = New System.Drawing.Point(366, 18)
        Me.lblPrivateEntry_InvoiceTo.Name = "lblPrivateEntry_InvoiceTo"
        Me.lblPrivateEntry_InvoiceTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_InvoiceTo.Size = New System.Drawing.Size(72, 15)
        Me.lblPrivateEntry_InvoiceTo.TabIndex = 90
        Me.lblPrivateEntry_InvoiceTo.Text = "Invoice To:"
        Me.lblPrivateEntry_InvoiceTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPrivateEntry_InvoiceTo.Visible = False
        '
        'Phone2Extension
        '
        Me.Phone2Extension.AcceptsReturn = True
        Me.Phone2Extension.BackColor = System.Drawing.SystemColors.Window
        Me.Phone2Extension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Phone2Extension.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Phone2Extension.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Phone2Extension.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Phone2Extension.Location = New System.Drawing.Point(556, 56)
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
        Me.lblPrivateEntry_Ext2.Location = New System.Drawing.Point(544, 60)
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
        Me.lblPrivateEntry_FaxNumber.Location = New System.Drawing.Point(592, 60)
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
        Me.AlternateContact.Location = New System.Drawing.Point(102, 56)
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
        Me.CallerName.Location = New System.Drawing.Point(102, 36)
        Me.CallerName.MaxLength = 0
        Me.CallerName.Name = "CallerName"
        Me.CallerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CallerName.Size = New System.Drawing.Size(234, 20)
        Me.CallerName.TabIndex = 11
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
        Me.PhoneExtension.Location = New System.Drawing.Point(556, 36)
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
        Me.lblPrivateEntry_FieldEntry.Location = New System.Drawing.Point(12, 58)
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
        Me.lblPrivateEntry_ContactName.Location = New System.Drawing.Point(-6, 38)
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
        Me.lblPrivateEntry_Customer.Location = New System.Drawing.Point(24, 18)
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
        Me.lblPrivateEntry_FieldNumber.Location = New System.Drawing.Point(354, 58)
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
        Me.lblPrivateEntry_Ext1.Location = New System.Drawing.Point(544, 40)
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
        Me.lblPrivateEntry_PhoneNumber.Location = New System.Drawing.Point(336, 38)
        Me.lblPrivateEntry_PhoneNumber.Name = "lblPrivateEntry_PhoneNumber"
        Me.lblPrivateEntry_PhoneNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_PhoneNumber.Size = New System.Drawing.Size(101, 15)
        Me.lblPrivateEntry_PhoneNumber.TabIndex = 77
        Me.lblPrivateEntry_PhoneNumber.Text = "Phone Number:"
        Me.lblPrivateEntry_PhoneNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_WordDetails
        '
        Me.lblPrivateEntry_WordDetails.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label5)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.dpEndExcavationDate)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.MetrolinksNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblMetro)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblMileage)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.txtMileage)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.PONum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.ProjectNum)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label3)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Label4)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Remarks)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_Remarks)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.Typeofwork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.WorkDoneFor)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_TypeOfWork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_WorkDone)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.lblPrivateEntry_ExtentOfWork)
        Me.lblPrivateEntry_WordDetails.Controls.Add(Me.ExtentOfWork)
        Me.lblPrivateEntry_WordDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_WordDetails.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
        Me.lblPrivateEntry_WordDetails.Location = New System.Drawing.Point(450, 233)
        Me.lblPrivateEntry_WordDetails.Name = "lblPrivateEntry_WordDetails"
        Me.lblPrivateEntry_WordDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_WordDetails.Size = New System.Drawing.Size(438, 256)
        Me.lblPrivateEntry_WordDetails.TabIndex = 274
        Me.lblPrivateEntry_WordDetails.TabStop = False
        Me.lblPrivateEntry_WordDetails.Text = "Work Details"
        '
        'MetrolinksNum
        '
        Me.MetrolinksNum.AcceptsReturn = True
        Me.MetrolinksNum.BackColor = System.Drawing.SystemColors.Window
        Me.MetrolinksNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MetrolinksNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MetrolinksNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetrolinksNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MetrolinksNum.Location = New System.Drawing.Point(312, 210)
        Me.MetrolinksNum.MaxLength = 0
        Me.MetrolinksNum.Name = "MetrolinksNum"
        Me.MetrolinksNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MetrolinksNum.Size = New System.Drawing.Size(120, 20)
        Me.MetrolinksNum.TabIndex = 53
        Me.MetrolinksNum.Visible = False
        '
        'lblMetro
        '
        Me.lblMetro.BackColor = System.Drawing.Color.Transparent
        Me.lblMetro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMetro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMetro.Location = New System.Drawing.Point(213, 211)
        Me.lblMetro.Name = "lblMetro"
        Me.lblMetro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMetro.Size = New System.Drawing.Size(93, 15)
        Me.lblMetro.TabIndex = 54
        Me.lblMetro.Text = "Metrolinks #:"
        Me.lblMetro.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMetro.Visible = False
        '
        'lblMileage
        '
        Me.lblMileage.BackColor = System.Drawing.Color.Transparent
        Me.lblMileage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMileage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMileage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMileage.Location = New System.Drawing.Point(210, 191)
        Me.lblMileage.Name = "lblMileage"
        Me.lblMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMileage.Size = New System.Drawing.Size(96, 16)
        Me.lblMileage.TabIndex = 48
        Me.lblMileage.Text = "Mileage:"
        Me.lblMileage.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMileage.Visible = False
        '
        'txtMileage
        '
        Me.txtMileage.AcceptsReturn = True
        Me.txtMileage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMileage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMileage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMileage.Location = New System.Drawing.Point(312, 189)
        Me.txtMileage.MaxLength = 0
        Me.txtMileage.Name = "txtMileage"
        Me.txtMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMileage.Size = New System.Drawing.Size(120, 20)
        Me.txtMileage.TabIndex = 47
        Me.txtMileage.Visible = False
        '
        'PONum
        '
        Me.PONum.AcceptsReturn = True
        Me.PONum.BackColor = System.Drawing.SystemColors.Window
        Me.PONum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PONum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PONum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PONum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PONum.Location = New System.Drawing.Point(101, 210)
        Me.PONum.MaxLength = 0
        Me.PONum.Name = "PONum"
        Me.PONum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PONum.Size = New System.Drawing.Size(96, 20)
        Me.PONum.TabIndex = 44
        '
        'ProjectNum
        '
        Me.ProjectNum.AcceptsReturn = True
        Me.ProjectNum.BackColor = System.Drawing.SystemColors.Window
        Me.ProjectNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProjectNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ProjectNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProjectNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ProjectNum.Location = New System.Drawing.Point(101, 189)
        Me.ProjectNum.MaxLength = 0
        Me.ProjectNum.Name = "ProjectNum"
        Me.ProjectNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProjectNum.Size = New System.Drawing.Size(96, 20)
        Me.ProjectNum.TabIndex = 43
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-68, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(165, 15)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "PO #:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(-31, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(125, 15)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Project #:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.Remarks.TabIndex = 9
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
        Me.WorkDoneFor.Location = New System.Drawing.Point(102, 166)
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
        'lblPrivateEntry_WorkDone
        '
        Me.lblPrivateEntry_WorkDone.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_WorkDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_WorkDone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_WorkDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_WorkDone.Location = New System.Drawing.Point(-7, 165)
        Me.lblPrivateEntry_WorkDone.Name = "lblPrivateEntry_WorkDone"
        Me.lblPrivateEntry_WorkDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_WorkDone.Size = New System.Drawing.Size(101, 18)
        Me.lblPrivateEntry_WorkDone.TabIndex = 40
        Me.lblPrivateEntry_WorkDone.Text = "Work Done For:"
        Me.lblPrivateEntry_WorkDone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrivateEntry_ExtentOfWork
        '
        Me.lblPrivateEntry_ExtentOfWork.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivateEntry_ExtentOfWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivateEntry_ExtentOfWork.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivateEntry_ExtentOfWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrivateEntry_ExtentOfWork.Location = New System.Drawing.Point(4, 45)
        Me.lblPrivateEntry_ExtentOfWork.Name = "lblPrivateEntry_ExtentOfWork"
        Me.lblPrivateEntry_ExtentOfWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivateEntry_ExtentOfWork.Size = New System.Drawing.Size(90, 45)
        Me.lblPrivateEntry_ExtentOfWork.TabIndex = 38
        Me.lblPrivateEntry_ExtentOfWork.Text = "Project Description:"
        Me.lblPrivateEntry_ExtentOfWork.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.ExtentOfWork.TabIndex = 8
        Me.ExtentOfWork.Text = "ExtentOfWork"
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
        Me.cmdSave.TabIndex = 17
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
        Me.cmdAddAppointment.Size = New System.Drawing.Size(90, 42)
        Me.cmdAddAppointment.TabIndex = 260
        Me.cmdAddAppointment.TabStop = False
        Me.cmdAddAppointment.Text = "Add &Appointment"
        '
        'dpEndExcavationDate
        '
        Me.dpEndExcavationDate.Location = New System.Drawing.Point(232, 234)
        Me.dpEndExcavationDate.Name = "dpEndExcavationDate"
        Me.dpEndExcavationDate.Size = New System.Drawing.Size(200, 20)
        Me.dpEndExcavationDate.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(103, 238)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(121, 15)
        Me.Label5.TabIndex = 288
        Me.Label5.Text = "End Excavation Date:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPremarked
        '
        Me.chkPremarked.BackColor = System.Drawing.SystemColors.Control
        Me.chkPremarked.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPremarked.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPremarked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPremarked.Location = New System.Drawing.Point(8, 393)
        Me.chkPremarked.Name = "chkPremarked"
        Me.chkPremarked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPremarked.Size = New System.Drawing.Size(178, 23)
        Me.chkPremarked.TabIndex = 288
        Me.chkPremarked.TabStop = False
        Me.chkPremarked.Text = "Excavation Zone Marked"
        Me.chkPremarked.UseVisualStyleBackColor = False
        '
        'chkWorkPlanSubmitted
        '
        Me.chkWorkPlanSubmitted.BackColor = System.Drawing.SystemColors.Control
        Me.chkWorkPlanSubmitted.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWorkPlanSubmitted.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWorkPlanSubmitted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWorkPlanSubmitted.Location = New System.Drawing.Point(7, 416)
        Me.chkWorkPlanSubmitted.Name = "chkWorkPlanSubmitted"
        Me.chkWorkPlanSubmitted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWorkPlanSubmitted.Size = New System.Drawing.Size(210, 23)
        Me.chkWorkPlanSubmitted.TabIndex = 289
        Me.chkWorkPlanSubmitted.TabStop = False
        Me.chkWorkPlanSubmitted.Text = "Work Plan Submitted to CMO"
        Me.chkWorkPlanSubmitted.UseVisualStyleBackColor = False
        '
        'chk3rdPartyLocates
        '
        Me.chk3rdPartyLocates.BackColor = System.Drawing.SystemColors.Control
        Me.chk3rdPartyLocates.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk3rdPartyLocates.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk3rdPartyLocates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk3rdPartyLocates.Location = New System.Drawing.Point(7, 435)
        Me.chk3rdPartyLocates.Name = "chk3rdPartyLocates"
        Me.chk3rdPartyLocates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk3rdPartyLocates.Size = New System.Drawing.Size(274, 23)
        Me.chk3rdPartyLocates.TabIndex = 290
        Me.chk3rdPartyLocates.TabStop = False
        Me.chk3rdPartyLocates.Text = "Third Party Locates Scheduled or Complete"
        Me.chk3rdPartyLocates.UseVisualStyleBackColor = False
        '
        'chkGoTransitOther
        '
        Me.chkGoTransitOther.BackColor = System.Drawing.SystemColors.Control
        Me.chkGoTransitOther.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGoTransitOther.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGoTransitOther.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGoTransitOther.Location = New System.Drawing.Point(8, 458)
        Me.chkGoTransitOther.Name = "chkGoTransitOther"
        Me.chkGoTransitOther.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGoTransitOther.Size = New System.Drawing.Size(216, 23)
        Me.chkGoTransitOther.TabIndex = 291
        Me.chkGoTransitOther.TabStop = False
        Me.chkGoTransitOther.Text = "Go Transit Other Utilities Located"
        Me.chkGoTransitOther.UseVisualStyleBackColor = False
        '
        'frmPrivateEntryDordeZo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(898, 681)
        Me.Controls.Add(Me.gbEntryContents)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "frmPrivateEntryDordeZo"
        Me.Text = "U2 Private Entry Screen"
        Me.Frame1.ResumeLayout(False)
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEntryContents.ResumeLayout(False)
        Me.gbEntryContents.PerformLayout()
        Me.lblPrivateEntry_LocateAddress.ResumeLayout(False)
        Me.lblPrivateEntry_LocateAddress.PerformLayout()
        Me.lblPrivateEntry_CustomerDetails.ResumeLayout(False)
        Me.lblPrivateEntry_CustomerDetails.PerformLayout()
        Me.lblPrivateEntry_WordDetails.ResumeLayout(False)
        Me.lblPrivateEntry_WordDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
