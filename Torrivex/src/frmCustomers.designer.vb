<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomers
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomers))
        Me.lblCustomers_Select = New System.Windows.Forms.Label
        Me.cbCustomers = New System.Windows.Forms.ComboBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.lblCustomers_Customer = New System.Windows.Forms.Label
        Me.lblCustomers_Address = New System.Windows.Forms.Label
        Me.lblCustomers_City = New System.Windows.Forms.Label
        Me.lblCustomers_Province = New System.Windows.Forms.Label
        Me.lblCustomers_PostalCode = New System.Windows.Forms.Label
        Me.lblCustomers_PhoneNumber1 = New System.Windows.Forms.Label
        Me.lblCustomers_PhoneNumberExtension1 = New System.Windows.Forms.Label
        Me.lblCustomers_PhoneNumber2 = New System.Windows.Forms.Label
        Me.lblCustomers_PhoneNumberExtension2 = New System.Windows.Forms.Label
        Me.lblCustomers_FaxNumber = New System.Windows.Forms.Label
        Me.lblCustomers_Email = New System.Windows.Forms.Label
        Me.lblCustomers_Website = New System.Windows.Forms.Label
        Me.lblCustomers_ContactName = New System.Windows.Forms.Label
        Me.txtExcavatorName = New System.Windows.Forms.TextBox
        Me.txtExcavatorAddress = New System.Windows.Forms.TextBox
        Me.txtExcavatorCity = New System.Windows.Forms.TextBox
        Me.txtProvince = New System.Windows.Forms.TextBox
        Me.txtExcavatorPostalCode = New System.Windows.Forms.TextBox
        Me.txtPhoneExtension = New System.Windows.Forms.TextBox
        Me.txtPhone2Extension = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtWebSite = New System.Windows.Forms.TextBox
        Me.txtContactName = New System.Windows.Forms.TextBox
        Me.btnAddCustomer = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.reportDocument1 = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Me.lblNote = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkFax = New System.Windows.Forms.CheckBox
        Me.chkEmail = New System.Windows.Forms.CheckBox
        Me.chkNone = New System.Windows.Forms.CheckBox
        Me.txtFaxNumber = New System.Windows.Forms.MaskedTextBox
        Me.txtPhoneNumber = New System.Windows.Forms.MaskedTextBox
        Me.txtPhoneNumber2 = New System.Windows.Forms.MaskedTextBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.rbAllCustomers = New System.Windows.Forms.RadioButton
        Me.rbManEnterCustomers = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCustomers_Select
        '
        resources.ApplyResources(Me.lblCustomers_Select, "lblCustomers_Select")
        Me.lblCustomers_Select.Name = "lblCustomers_Select"
        '
        'cbCustomers
        '
        Me.cbCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbCustomers, "cbCustomers")
        Me.cbCustomers.Name = "cbCustomers"
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'lblCustomers_Customer
        '
        resources.ApplyResources(Me.lblCustomers_Customer, "lblCustomers_Customer")
        Me.lblCustomers_Customer.Name = "lblCustomers_Customer"
        '
        'lblCustomers_Address
        '
        resources.ApplyResources(Me.lblCustomers_Address, "lblCustomers_Address")
        Me.lblCustomers_Address.Name = "lblCustomers_Address"
        '
        'lblCustomers_City
        '
        resources.ApplyResources(Me.lblCustomers_City, "lblCustomers_City")
        Me.lblCustomers_City.Name = "lblCustomers_City"
        '
        'lblCustomers_Province
        '
        resources.ApplyResources(Me.lblCustomers_Province, "lblCustomers_Province")
        Me.lblCustomers_Province.Name = "lblCustomers_Province"
        '
        'lblCustomers_PostalCode
        '
        resources.ApplyResources(Me.lblCustomers_PostalCode, "lblCustomers_PostalCode")
        Me.lblCustomers_PostalCode.Name = "lblCustomers_PostalCode"
        '
        'lblCustomers_PhoneNumber1
        '
        resources.ApplyResources(Me.lblCustomers_PhoneNumber1, "lblCustomers_PhoneNumber1")
        Me.lblCustomers_PhoneNumber1.Name = "lblCustomers_PhoneNumber1"
        '
        'lblCustomers_PhoneNumberExtension1
        '
        resources.ApplyResources(Me.lblCustomers_PhoneNumberExtension1, "lblCustomers_PhoneNumberExtension1")
        Me.lblCustomers_PhoneNumberExtension1.Name = "lblCustomers_PhoneNumberExtension1"
        '
        'lblCustomers_PhoneNumber2
        '
        resources.ApplyResources(Me.lblCustomers_PhoneNumber2, "lblCustomers_PhoneNumber2")
        Me.lblCustomers_PhoneNumber2.Name = "lblCustomers_PhoneNumber2"
        '
        'lblCustomers_PhoneNumberExtension2
        '
        resources.ApplyResources(Me.lblCustomers_PhoneNumberExtension2, "lblCustomers_PhoneNumberExtension2")
        Me.lblCustomers_PhoneNumberExtension2.Name = "lblCustomers_PhoneNumberExtension2"
        '
        'lblCustomers_FaxNumber
        '
        resources.ApplyResources(Me.lblCustomers_FaxNumber, "lblCustomers_FaxNumber")
        Me.lblCustomers_FaxNumber.Name = "lblCustomers_FaxNumber"
        '
        'lblCustomers_Email
        '
        resources.ApplyResources(Me.lblCustomers_Email, "lblCustomers_Email")
        Me.lblCustomers_Email.Name = "lblCustomers_Email"
        '
        'lblCustomers_Website
        '
        resources.ApplyResources(Me.lblCustomers_Website, "lblCustomers_Website")
        Me.lblCustomers_Website.Name = "lblCustomers_Website"
        '
        'lblCustomers_ContactName
        '
        resources.ApplyResources(Me.lblCustomers_ContactName, "lblCustomers_ContactName")
        Me.lblCustomers_ContactName.Name = "lblCustomers_ContactName"
        '
        'txtExcavatorName
        '
        resources.ApplyResources(Me.txtExcavatorName, "txtExcavatorName")
        Me.txtExcavatorName.Name = "txtExcavatorName"
        Me.txtExcavatorName.Tag = "ExcavatorName"
        '
        'txtExcavatorAddress
        '
        resources.ApplyResources(Me.txtExcavatorAddress, "txtExcavatorAddress")
        Me.txtExcavatorAddress.Name = "txtExcavatorAddress"
        Me.txtExcavatorAddress.Tag = "ExcavatorAddress"
        '
        'txtExcavatorCity
        '
        resources.ApplyResources(Me.txtExcavatorCity, "txtExcavatorCity")
        Me.txtExcavatorCity.Name = "txtExcavatorCity"
        Me.txtExcavatorCity.Tag = "ExcavatorCity"
        '
        'txtProvince
        '
        resources.ApplyResources(Me.txtProvince, "txtProvince")
        Me.txtProvince.Name = "txtProvince"
        Me.txtProvince.Tag = "Province"
        '
        'txtExcavatorPostalCode
        '
        resources.ApplyResources(Me.txtExcavatorPostalCode, "txtExcavatorPostalCode")
        Me.txtExcavatorPostalCode.Name = "txtExcavatorPostalCode"
        Me.txtExcavatorPostalCode.Tag = "ExcavatorPostalCode"
        '
        'txtPhoneExtension
        '
        resources.ApplyResources(Me.txtPhoneExtension, "txtPhoneExtension")
        Me.txtPhoneExtension.Name = "txtPhoneExtension"
        Me.txtPhoneExtension.Tag = "PhoneExtension"
        '
        'txtPhone2Extension
        '
        resources.ApplyResources(Me.txtPhone2Extension, "txtPhone2Extension")
        Me.txtPhone2Extension.Name = "txtPhone2Extension"
        Me.txtPhone2Extension.Tag = "Phone2Extension"
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Tag = "Email"
        '
        'txtWebSite
        '
        resources.ApplyResources(Me.txtWebSite, "txtWebSite")
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Tag = "WebSite"
        '
        'txtContactName
        '
        resources.ApplyResources(Me.txtContactName, "txtContactName")
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Tag = "ContactName"
        '
        'btnAddCustomer
        '
        resources.ApplyResources(Me.btnAddCustomer, "btnAddCustomer")
        Me.btnAddCustomer.Name = "btnAddCustomer"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.Name = "lblNote"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkFax
        '
        resources.ApplyResources(Me.chkFax, "chkFax")
        Me.chkFax.Name = "chkFax"
        Me.chkFax.UseVisualStyleBackColor = True
        '
        'chkEmail
        '
        resources.ApplyResources(Me.chkEmail, "chkEmail")
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'chkNone
        '
        resources.ApplyResources(Me.chkNone, "chkNone")
        Me.chkNone.Name = "chkNone"
        Me.chkNone.UseVisualStyleBackColor = True
        '
        'txtFaxNumber
        '
        resources.ApplyResources(Me.txtFaxNumber, "txtFaxNumber")
        Me.txtFaxNumber.Name = "txtFaxNumber"
        Me.txtFaxNumber.Tag = "FaxNumber"
        Me.txtFaxNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txtPhoneNumber
        '
        resources.ApplyResources(Me.txtPhoneNumber, "txtPhoneNumber")
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Tag = "PhoneNumber"
        Me.txtPhoneNumber.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txtPhoneNumber2
        '
        resources.ApplyResources(Me.txtPhoneNumber2, "txtPhoneNumber2")
        Me.txtPhoneNumber2.Name = "txtPhoneNumber2"
        Me.txtPhoneNumber2.Tag = "PhoneNumber2"
        Me.txtPhoneNumber2.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        '
        'rbAllCustomers
        '
        resources.ApplyResources(Me.rbAllCustomers, "rbAllCustomers")
        Me.rbAllCustomers.Checked = True
        Me.rbAllCustomers.Name = "rbAllCustomers"
        Me.rbAllCustomers.TabStop = True
        Me.rbAllCustomers.UseVisualStyleBackColor = True
        '
        'rbManEnterCustomers
        '
        resources.ApplyResources(Me.rbManEnterCustomers, "rbManEnterCustomers")
        Me.rbManEnterCustomers.Name = "rbManEnterCustomers"
        Me.rbManEnterCustomers.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmCustomers
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbManEnterCustomers)
        Me.Controls.Add(Me.rbAllCustomers)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.txtPhoneNumber2)
        Me.Controls.Add(Me.txtPhoneNumber)
        Me.Controls.Add(Me.txtFaxNumber)
        Me.Controls.Add(Me.chkNone)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.chkFax)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAddCustomer)
        Me.Controls.Add(Me.txtContactName)
        Me.Controls.Add(Me.txtWebSite)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtPhone2Extension)
        Me.Controls.Add(Me.txtPhoneExtension)
        Me.Controls.Add(Me.txtExcavatorPostalCode)
        Me.Controls.Add(Me.txtProvince)
        Me.Controls.Add(Me.txtExcavatorCity)
        Me.Controls.Add(Me.txtExcavatorAddress)
        Me.Controls.Add(Me.txtExcavatorName)
        Me.Controls.Add(Me.lblCustomers_ContactName)
        Me.Controls.Add(Me.lblCustomers_Website)
        Me.Controls.Add(Me.lblCustomers_Email)
        Me.Controls.Add(Me.lblCustomers_FaxNumber)
        Me.Controls.Add(Me.lblCustomers_PhoneNumberExtension2)
        Me.Controls.Add(Me.lblCustomers_PhoneNumber2)
        Me.Controls.Add(Me.lblCustomers_PhoneNumberExtension1)
        Me.Controls.Add(Me.lblCustomers_PhoneNumber1)
        Me.Controls.Add(Me.lblCustomers_PostalCode)
        Me.Controls.Add(Me.lblCustomers_Province)
        Me.Controls.Add(Me.lblCustomers_City)
        Me.Controls.Add(Me.lblCustomers_Address)
        Me.Controls.Add(Me.lblCustomers_Customer)
        Me.Controls.Add(Me.cbCustomers)
        Me.Controls.Add(Me.lblCustomers_Select)
        Me.Controls.Add(Me.PictureBox3)
        Me.Name = "frmCustomers"
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCustomers_Select As System.Windows.Forms.Label
    Friend WithEvents cbCustomers As System.Windows.Forms.ComboBox
    Public WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCustomers_Customer As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_Address As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_City As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_Province As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_PostalCode As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_PhoneNumber1 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_PhoneNumberExtension1 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_PhoneNumber2 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_PhoneNumberExtension2 As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_FaxNumber As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_Email As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_Website As System.Windows.Forms.Label
    Friend WithEvents lblCustomers_ContactName As System.Windows.Forms.Label
    Friend WithEvents txtExcavatorName As System.Windows.Forms.TextBox
    Friend WithEvents txtExcavatorAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtExcavatorCity As System.Windows.Forms.TextBox
    Friend WithEvents txtProvince As System.Windows.Forms.TextBox
    Friend WithEvents txtExcavatorPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents txtPhoneExtension As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone2Extension As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents txtContactName As System.Windows.Forms.TextBox
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents reportDocument1 As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFax As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkNone As System.Windows.Forms.CheckBox
    Friend WithEvents txtFaxNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtPhoneNumber2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents rbAllCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents rbManEnterCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
