' Defines a Windows Forms dialog, implementing iPrivateForm, whose fields hold the controls for
' one entry: address and cross-street text boxes, call, appointment and excavation date boxes,
' work and remark boxes, a group of check boxes, and customer contact fields. The constructor
' builds the controls through InitializeComponent, and Dispose releases the components container
' before the base form. Alongside the controls it keeps a loading flag, an alternate number
' string, a frmLocatorOverview reference, an Assignment and the _UpdateOf string.
Partial Friend Class frmPrivateField
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any method with a Handles clause on it is
    ''' wired up when the field is assigned and unwired when the field is replaced.
    ''' </summary>
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents lblPrivateEntry_LocateAddress As System.Windows.Forms.GroupBox
    Public WithEvents LocateAddress As System.Windows.Forms.TextBox
    Public WithEvents PONum As System.Windows.Forms.TextBox
    Public WithEvents ProjectNum As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_SecondCrossStreet As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_LocateCrossStreet As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_LocateAddress1 As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_SubDivision As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_LocateMunicipality As System.Windows.Forms.Label
    Public WithEvents ExcavationDate As System.Windows.Forms.TextBox
    Public WithEvents AppointmentDate As System.Windows.Forms.TextBox
    Public WithEvents MeetLocation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The three appointment buttons and IxnolixNum are Friend rather than Public, so code outside
    ''' this assembly cannot reach them.
    ''' </summary>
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
    Public WithEvents gbMiscellaneousDetails As System.Windows.Forms.GroupBox
    Public WithEvents bPublicProperty As System.Windows.Forms.CheckBox
    Public WithEvents bPrivateProperty As System.Windows.Forms.CheckBox
    Public WithEvents bMarkandFax As System.Windows.Forms.CheckBox
    Public WithEvents bSiteMeetRequired As System.Windows.Forms.CheckBox
    Public WithEvents bHandDig As System.Windows.Forms.CheckBox
    Public WithEvents bPreMarked As System.Windows.Forms.CheckBox
    Public WithEvents bMachineDig As System.Windows.Forms.CheckBox
    Public WithEvents bAreaNotMarked As System.Windows.Forms.CheckBox
    Public WithEvents lblPrivateEntry_CustomerDetails As System.Windows.Forms.GroupBox
    Public WithEvents lblPrivateEntry_InvoiceTo As System.Windows.Forms.Label
    Public WithEvents Phone2Extension As System.Windows.Forms.TextBox
    Public WithEvents lblPrivateEntry_Ext2 As System.Windows.Forms.Label
    Public WithEvents lblPrivateEntry_FaxNumber As System.Windows.Forms.Label
    Friend WithEvents IxnolixNum As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Dim at class level makes these two fields Private to the form.
    ''' </summary>
    Dim formIsLoading As Boolean
    Dim AlternateNumber As String

    Private _LocatorOverviewForm As frmLocatorOverview
    Public Assignment As Assignment
    ''' <summary>
    ''' Starts as an empty string, so reading it before any assignment never yields Nothing.
    ''' </summary>
    Public _UpdateOf As String = ""

    ''' <summary>
    ''' InitializeComponent must run first here; until it does, every control field above is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and then the managed container is
        ' left alone; AndAlso also skips the call when no container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own window and controls are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
