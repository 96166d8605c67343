' A Windows Forms form that holds the controls for a private entry record. It has text boxes for
' call, excavation and appointment dates, meet location, remarks, type and extent of work, and
' phone extensions, plus check boxes for property and digging options, grouped into group boxes.
' It implements iPrivateForm and keeps a small amount of its own state: a loading flag, an
' alternate number, an Assignment, curNNX and an update marker. Construction runs
' InitializeComponent, and Dispose releases the components container before handing off to the
' base form.
Partial Friend Class frmPrivateEntryEVBENOR
    Inherits System.Windows.Forms.Form
    Implements iPrivateForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls; the Public ones can
    ''' also be read and set from outside the form.
    ''' </summary>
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
    Public WithEvents PhoneExtension As System.Windows.Forms.TextBox

#Region "Declarations"
    Dim formIsLoading As Boolean
    Private AlternateNumber As String

#End Region
    ''' <summary>
    ''' As a Public field, callers can set Assignment directly without going through any property
    ''' logic.
    ''' </summary>
    Public Assignment As Assignment
    Dim curNNX As String

    ''' <summary>
    ''' Starts as a real string rather than Nothing, so string comparisons on it before any
    ''' assignment do not throw.
    ''' </summary>
    Private _UpdateOf As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed resources are released only when disposing is True; components can be Nothing
        ' when the form holds no designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in every case, so the form's own handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

End Class
