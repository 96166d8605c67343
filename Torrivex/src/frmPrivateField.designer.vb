Partial Friend Class frmPrivateField
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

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
    Public WithEvents cbExcavatorID As System.Windows.Forms.ComboBox

    Friend WithEvents cbCustomerID As System.Windows.Forms.ComboBox
    Friend WithEvents cbSubRegion As System.Windows.Forms.ComboBox

    Public WithEvents bDirectionalDrilling As System.Windows.Forms.CheckBox
    Friend WithEvents calAppointmentDate As ComponentGo.Calendars.Calendar
    Friend WithEvents calExcavationDate As ComponentGo.Calendars.Calendar
    Friend WithEvents calCallDate As ComponentGo.Calendars.Calendar
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Email As System.Windows.Forms.TextBox
    Public WithEvents LocateSubDivision As System.Windows.Forms.TextBox
    Friend WithEvents cbRegion As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FaxNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PhoneNumber2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents StreetName As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_StreetName As System.Windows.Forms.Label
    Friend WithEvents gbBilling As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents chkPrePaid As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBillingAmount As System.Windows.Forms.TextBox
    Friend WithEvents radBillingVar As System.Windows.Forms.RadioButton
    Friend WithEvents radBillingFlat As System.Windows.Forms.RadioButton
    Public WithEvents gbLocateType As System.Windows.Forms.GroupBox
    Friend WithEvents rbEVBENORLocate As System.Windows.Forms.RadioButton
    Friend WithEvents rbBellSurvey As System.Windows.Forms.RadioButton
    Friend WithEvents UtilityGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UtilityComboBox As System.Windows.Forms.ComboBox
    Public WithEvents MetrolinksNum As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents CostCodeNum As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents JobNum As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtMileage As System.Windows.Forms.TextBox
    Friend WithEvents radbtnManEtryCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents radbtnAllCustomers As System.Windows.Forms.RadioButton
    Public WithEvents btnClearUpdateOf As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtUpdateOF As System.Windows.Forms.TextBox
    Public WithEvents cmdCustomerManager As System.Windows.Forms.Button

End Class
