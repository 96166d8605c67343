Partial Class frmMain
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _cmdAdjustSystemOptions_0 As System.Windows.Forms.Button
    Public WithEvents _cmdUpload_0 As System.Windows.Forms.Button
    Public WithEvents _cmdExit_0 As System.Windows.Forms.Button
    Public WithEvents _cmdPrepareLocatorAssignments_0 As System.Windows.Forms.Button
    Public WithEvents _cmdEnterCompletions_0 As System.Windows.Forms.Button
    Public WithEvents imgDiv As System.Windows.Forms.PictureBox
    Public WithEvents lblSubTitle As System.Windows.Forms.Label
    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdAdjustSystemOptions As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdDownload As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdEnterCompletions As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdExit As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdPrepareLocatorAssignments As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdTest As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdUpload As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Friend WithEvents txtServerConnectionStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdLogOff As System.Windows.Forms.Button
    Public WithEvents cmdUserManager As System.Windows.Forms.Button
    Public WithEvents cmdDownloadAssignments As System.Windows.Forms.Button
    Friend WithEvents cmdViewReports As System.Windows.Forms.Button
    Public WithEvents cmdCreateAuxilaryDrawing As System.Windows.Forms.Button
    Public WithEvents cmdRefreshSystemData As System.Windows.Forms.Button
    Public WithEvents cmdRouteSheet As System.Windows.Forms.Button
    Public WithEvents cmdBlankDatabase As System.Windows.Forms.Button
    Public WithEvents cmdMaintanceModule As System.Windows.Forms.Button
    Public WithEvents cmdDownloadWorkInTheField As System.Windows.Forms.Button
    Public WithEvents cmdUpdateBillingRates As System.Windows.Forms.Button
    Public WithEvents cmdAnnouncements As System.Windows.Forms.Button
    Public WithEvents cmdAppointments As System.Windows.Forms.Button
    Friend WithEvents DownloadThread As System.ComponentModel.BackgroundWorker
    Public WithEvents cmdCancelDownload As System.Windows.Forms.Button
    Friend WithEvents btnSelfAssign As System.Windows.Forms.Button
    Public WithEvents cmdChangePassword As System.Windows.Forms.Button
    Friend WithEvents prgsDownloadStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDownloadProgress As System.Windows.Forms.Label
    Public WithEvents btnIncentiveRates As System.Windows.Forms.Button
    Public WithEvents btnIncentiveRatesHourly As System.Windows.Forms.Button
    Public WithEvents btnBillingHourly As System.Windows.Forms.Button
    Friend WithEvents btnUploadTimeLogger As System.Windows.Forms.Button
    Friend WithEvents btnTimeLogger As System.Windows.Forms.Button
    Public WithEvents btnGoodNight As System.Windows.Forms.Button
    Public WithEvents cmdHolidayTracker As System.Windows.Forms.Button
    Public WithEvents cmdCustomerManager As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDownloadAssignments = New System.Windows.Forms.Button()
        Me._cmdExit_0 = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdLogOff = New System.Windows.Forms.Button()
        Me._cmdAdjustSystemOptions_0 = New System.Windows.Forms.Button()
        Me._cmdUpload_0 = New System.Windows.Forms.Button()
        Me._cmdPrepareLocatorAssignments_0 = New System.Windows.Forms.Button()
        Me._cmdEnterCompletions_0 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.imgDiv = New System.Windows.Forms.PictureBox()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.btnSelfAssign = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtServerConnectionStatus = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdUserManager = New System.Windows.Forms.Button()
        Me.cmdCustomerManager = New System.Windows.Forms.Button()
        Me.cmdViewReports = New System.Windows.Forms.Button()
        Me.cmdCreateAuxilaryDrawing = New System.Windows.Forms.Button()
        Me.cmdRefreshSystemData = New System.Windows.Forms.Button()
        Me.cmdAdjustSystemOptions = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdDownload = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdEnterCompletions = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdExit = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdPrepareLocatorAssignments = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdTest = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdUpload = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdRouteSheet = New System.Windows.Forms.Button()
        Me.cmdBlankDatabase = New System.Windows.Forms.Button()
        Me.cmdMaintanceModule = New System.Windows.Forms.Button()
        Me.cmdDownloadWorkInTheField = New System.Windows.Forms.Button()
        Me.cmdUpdateBillingRates = New System.Windows.Forms.Button()
        Me.cmdAnnouncements = New System.Windows.Forms.Button()
        Me.cmdAppointments = New System.Windows.Forms.Button()
        Me.DownloadThread = New System.ComponentModel.BackgroundWorker()
        Me.cmdCancelDownload = New System.Windows.Forms.Button()
        Me.cmdChangePassword = New System.Windows.Forms.Button()
        Me.prgsDownloadStatus = New System.Windows.Forms.ProgressBar()
        Me.lblDownloadProgress = New System.Windows.Forms.Label()
        Me.btnIncentiveRates = New System.Windows.Forms.Button()
        Me.btnIncentiveRatesHourly = New System.Windows.Forms.Button()
        Me.btnBillingHourly = New System.Windows.Forms.Button()
        Me.btnUploadTimeLogger = New System.Windows.Forms.Button()
        Me.btnTimeLogger = New System.Windows.Forms.Button()
        Me.btnGoodNight = New System.Windows.Forms.Button()
        Me.cmdHolidayTracker = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAdjustSystemOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEnterCompletions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPrepareLocatorAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDownloadAssignments
        '
        Me.cmdDownloadAssignments.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdDownloadAssignments.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdDownloadAssignments, "cmdDownloadAssignments")
        Me.cmdDownloadAssignments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDownload.SetIndex(Me.cmdDownloadAssignments, CType(0, Short))
        Me.cmdDownloadAssignments.Name = "cmdDownloadAssignments"
        Me.ToolTip1.SetToolTip(Me.cmdDownloadAssignments, resources.GetString("cmdDownloadAssignments.ToolTip"))
        Me.cmdDownloadAssignments.UseVisualStyleBackColor = False
        '
        '_cmdExit_0
        '
        Me._cmdExit_0.BackColor = System.Drawing.Color.Gainsboro
        Me._cmdExit_0.BackgroundImage = Global.Torrivex.My.Resources.Resources._exit
        resources.ApplyResources(Me._cmdExit_0, "_cmdExit_0")
        Me._cmdExit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdExit_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.SetIndex(Me._cmdExit_0, CType(0, Short))
        Me._cmdExit_0.Name = "_cmdExit_0"
        Me.ToolTip1.SetToolTip(Me._cmdExit_0, resources.GetString("_cmdExit_0.ToolTip"))
        Me._cmdExit_0.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdHelp, "cmdHelp")
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = Global.Torrivex.My.Resources.Resources.help
        Me.cmdHelp.Name = "cmdHelp"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, resources.GetString("cmdHelp.ToolTip"))
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdLogOff
        '
        Me.cmdLogOff.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLogOff.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdLogOff, "cmdLogOff")
        Me.cmdLogOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLogOff.Image = Global.Torrivex.My.Resources.Resources.loggoff
        Me.cmdLogOff.Name = "cmdLogOff"
        Me.ToolTip1.SetToolTip(Me.cmdLogOff, resources.GetString("cmdLogOff.ToolTip"))
        Me.cmdLogOff.UseVisualStyleBackColor = False
        '
        '_cmdAdjustSystemOptions_0
        '
        Me._cmdAdjustSystemOptions_0.BackColor = System.Drawing.Color.Gainsboro
        Me._cmdAdjustSystemOptions_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me._cmdAdjustSystemOptions_0, "_cmdAdjustSystemOptions_0")
        Me._cmdAdjustSystemOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdjustSystemOptions.SetIndex(Me._cmdAdjustSystemOptions_0, CType(0, Short))
        Me._cmdAdjustSystemOptions_0.Name = "_cmdAdjustSystemOptions_0"
        Me._cmdAdjustSystemOptions_0.UseVisualStyleBackColor = False
        '
        '_cmdUpload_0
        '
        Me._cmdUpload_0.BackColor = System.Drawing.Color.Gainsboro
        Me._cmdUpload_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me._cmdUpload_0, "_cmdUpload_0")
        Me._cmdUpload_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpload.SetIndex(Me._cmdUpload_0, CType(0, Short))
        Me._cmdUpload_0.Name = "_cmdUpload_0"
        Me._cmdUpload_0.UseVisualStyleBackColor = False
        '
        '_cmdPrepareLocatorAssignments_0
        '
        Me._cmdPrepareLocatorAssignments_0.BackColor = System.Drawing.Color.Gainsboro
        Me._cmdPrepareLocatorAssignments_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me._cmdPrepareLocatorAssignments_0, "_cmdPrepareLocatorAssignments_0")
        Me._cmdPrepareLocatorAssignments_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrepareLocatorAssignments.SetIndex(Me._cmdPrepareLocatorAssignments_0, CType(0, Short))
        Me._cmdPrepareLocatorAssignments_0.Name = "_cmdPrepareLocatorAssignments_0"
        Me._cmdPrepareLocatorAssignments_0.UseVisualStyleBackColor = False
        '
        '_cmdEnterCompletions_0
        '
        Me._cmdEnterCompletions_0.BackColor = System.Drawing.Color.Gainsboro
        Me._cmdEnterCompletions_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me._cmdEnterCompletions_0, "_cmdEnterCompletions_0")
        Me._cmdEnterCompletions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnterCompletions.SetIndex(Me._cmdEnterCompletions_0, CType(0, Short))
        Me._cmdEnterCompletions_0.Name = "_cmdEnterCompletions_0"
        Me._cmdEnterCompletions_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Gainsboro
        Me.Frame1.Controls.Add(Me.imgDiv)
        Me.Frame1.Controls.Add(Me.lblSubTitle)
        Me.Frame1.Controls.Add(Me.imgLogo)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        '
        'imgDiv
        '
        Me.imgDiv.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgDiv, "imgDiv")
        Me.imgDiv.Name = "imgDiv"
        Me.imgDiv.TabStop = False
        '
        'lblSubTitle
        '
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lblSubTitle, "lblSubTitle")
        Me.lblSubTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSubTitle.Name = "lblSubTitle"
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgLogo, "imgLogo")
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.TabStop = False
        '
        'btnSelfAssign
        '
        Me.btnSelfAssign.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnSelfAssign, "btnSelfAssign")
        Me.btnSelfAssign.Name = "btnSelfAssign"
        Me.btnSelfAssign.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'txtServerConnectionStatus
        '
        Me.txtServerConnectionStatus.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtServerConnectionStatus, "txtServerConnectionStatus")
        Me.txtServerConnectionStatus.Name = "txtServerConnectionStatus"
        Me.txtServerConnectionStatus.ReadOnly = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cmdUserManager
        '
        Me.cmdUserManager.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdUserManager.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdUserManager, "cmdUserManager")
        Me.cmdUserManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUserManager.Name = "cmdUserManager"
        Me.cmdUserManager.UseVisualStyleBackColor = False
        '
        'cmdCustomerManager
        '
        Me.cmdCustomerManager.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCustomerManager.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdCustomerManager, "cmdCustomerManager")
        Me.cmdCustomerManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCustomerManager.Name = "cmdCustomerManager"
        Me.cmdCustomerManager.UseVisualStyleBackColor = False
        '
        'cmdViewReports
        '
        Me.cmdViewReports.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdViewReports, "cmdViewReports")
        Me.cmdViewReports.Name = "cmdViewReports"
        Me.cmdViewReports.UseVisualStyleBackColor = False
        '
        'cmdCreateAuxilaryDrawing
        '
        Me.cmdCreateAuxilaryDrawing.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateAuxilaryDrawing.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdCreateAuxilaryDrawing, "cmdCreateAuxilaryDrawing")
        Me.cmdCreateAuxilaryDrawing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreateAuxilaryDrawing.Name = "cmdCreateAuxilaryDrawing"
        Me.cmdCreateAuxilaryDrawing.UseVisualStyleBackColor = False
        '
        'cmdRefreshSystemData
        '
        Me.cmdRefreshSystemData.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdRefreshSystemData.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdRefreshSystemData, "cmdRefreshSystemData")
        Me.cmdRefreshSystemData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefreshSystemData.Name = "cmdRefreshSystemData"
        Me.cmdRefreshSystemData.UseVisualStyleBackColor = False
        '
        'cmdRouteSheet
        '
        Me.cmdRouteSheet.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdRouteSheet.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdRouteSheet, "cmdRouteSheet")
        Me.cmdRouteSheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRouteSheet.Name = "cmdRouteSheet"
        Me.cmdRouteSheet.UseVisualStyleBackColor = False
        '
        'cmdBlankDatabase
        '
        Me.cmdBlankDatabase.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdBlankDatabase.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdBlankDatabase, "cmdBlankDatabase")
        Me.cmdBlankDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBlankDatabase.Name = "cmdBlankDatabase"
        Me.cmdBlankDatabase.UseVisualStyleBackColor = False
        '
        'cmdMaintanceModule
        '
        Me.cmdMaintanceModule.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdMaintanceModule.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdMaintanceModule, "cmdMaintanceModule")
        Me.cmdMaintanceModule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMaintanceModule.Name = "cmdMaintanceModule"
        Me.cmdMaintanceModule.UseVisualStyleBackColor = False
        '
        'cmdDownloadWorkInTheField
        '
        Me.cmdDownloadWorkInTheField.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdDownloadWorkInTheField.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdDownloadWorkInTheField, "cmdDownloadWorkInTheField")
        Me.cmdDownloadWorkInTheField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDownloadWorkInTheField.Name = "cmdDownloadWorkInTheField"
        Me.cmdDownloadWorkInTheField.UseVisualStyleBackColor = False
        '
        'cmdUpdateBillingRates
        '
        Me.cmdUpdateBillingRates.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdUpdateBillingRates.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdUpdateBillingRates, "cmdUpdateBillingRates")
        Me.cmdUpdateBillingRates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdateBillingRates.Name = "cmdUpdateBillingRates"
        Me.cmdUpdateBillingRates.UseVisualStyleBackColor = False
        '
        'cmdAnnouncements
        '
        Me.cmdAnnouncements.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdAnnouncements.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdAnnouncements, "cmdAnnouncements")
        Me.cmdAnnouncements.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnouncements.Name = "cmdAnnouncements"
        Me.cmdAnnouncements.UseVisualStyleBackColor = False
        '
        'cmdAppointments
        '
        Me.cmdAppointments.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdAppointments.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdAppointments, "cmdAppointments")
        Me.cmdAppointments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAppointments.Name = "cmdAppointments"
        Me.cmdAppointments.UseVisualStyleBackColor = False
        '
        'DownloadThread
        '
        Me.DownloadThread.WorkerReportsProgress = True
        Me.DownloadThread.WorkerSupportsCancellation = True
        '
        'cmdCancelDownload
        '
        Me.cmdCancelDownload.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCancelDownload.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdCancelDownload, "cmdCancelDownload")
        Me.cmdCancelDownload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelDownload.Name = "cmdCancelDownload"
        Me.cmdCancelDownload.UseVisualStyleBackColor = False
        '
        'cmdChangePassword
        '
        Me.cmdChangePassword.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdChangePassword.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdChangePassword, "cmdChangePassword")
        Me.cmdChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChangePassword.Name = "cmdChangePassword"
        Me.cmdChangePassword.UseVisualStyleBackColor = False
        '
        'prgsDownloadStatus
        '
        resources.ApplyResources(Me.prgsDownloadStatus, "prgsDownloadStatus")
        Me.prgsDownloadStatus.Name = "prgsDownloadStatus"
        '
        'lblDownloadProgress
        '
        resources.ApplyResources(Me.lblDownloadProgress, "lblDownloadProgress")
        Me.lblDownloadProgress.Name = "lblDownloadProgress"
        '
        'btnIncentiveRates
        '
        Me.btnIncentiveRates.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIncentiveRates.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnIncentiveRates, "btnIncentiveRates")
        Me.btnIncentiveRates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIncentiveRates.Name = "btnIncentiveRates"
        Me.btnIncentiveRates.UseVisualStyleBackColor = False
        '
        'btnIncentiveRatesHourly
        '
        Me.btnIncentiveRatesHourly.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIncentiveRatesHourly.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnIncentiveRatesHourly, "btnIncentiveRatesHourly")
        Me.btnIncentiveRatesHourly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIncentiveRatesHourly.Name = "btnIncentiveRatesHourly"
        Me.btnIncentiveRatesHourly.UseVisualStyleBackColor = False
        '
        'btnBillingHourly
        '
        Me.btnBillingHourly.BackColor = System.Drawing.Color.Gainsboro
        Me.btnBillingHourly.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnBillingHourly, "btnBillingHourly")
        Me.btnBillingHourly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBillingHourly.Name = "btnBillingHourly"
        Me.btnBillingHourly.UseVisualStyleBackColor = False
        '
        'btnUploadTimeLogger
        '
        Me.btnUploadTimeLogger.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnUploadTimeLogger, "btnUploadTimeLogger")
        Me.btnUploadTimeLogger.Name = "btnUploadTimeLogger"
        Me.btnUploadTimeLogger.UseVisualStyleBackColor = False
        '
        'btnTimeLogger
        '
        Me.btnTimeLogger.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnTimeLogger, "btnTimeLogger")
        Me.btnTimeLogger.Name = "btnTimeLogger"
        Me.btnTimeLogger.UseVisualStyleBackColor = False
        '
        'btnGoodNight
        '
        Me.btnGoodNight.BackColor = System.Drawing.Color.Gainsboro
        Me.btnGoodNight.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnGoodNight, "btnGoodNight")
        Me.btnGoodNight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGoodNight.Name = "btnGoodNight"
        Me.btnGoodNight.UseVisualStyleBackColor = False
        '
        'cmdHolidayTracker
        '
        Me.cmdHolidayTracker.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdHolidayTracker.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdHolidayTracker, "cmdHolidayTracker")
        Me.cmdHolidayTracker.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHolidayTracker.Name = "cmdHolidayTracker"
        Me.cmdHolidayTracker.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdHolidayTracker)
        Me.Controls.Add(Me.btnGoodNight)
        Me.Controls.Add(Me.btnUploadTimeLogger)
        Me.Controls.Add(Me.btnTimeLogger)
        Me.Controls.Add(Me.btnBillingHourly)
        Me.Controls.Add(Me.btnIncentiveRates)
        Me.Controls.Add(Me.btnIncentiveRatesHourly)
        Me.Controls.Add(Me.lblDownloadProgress)
        Me.Controls.Add(Me.prgsDownloadStatus)
        Me.Controls.Add(Me.cmdChangePassword)
        Me.Controls.Add(Me.btnSelfAssign)
        Me.Controls.Add(Me.cmdCancelDownload)
        Me.Controls.Add(Me.cmdAppointments)
        Me.Controls.Add(Me.cmdAnnouncements)
        Me.Controls.Add(Me.cmdUpdateBillingRates)
        Me.Controls.Add(Me.cmdDownloadWorkInTheField)
        Me.Controls.Add(Me.cmdMaintanceModule)
        Me.Controls.Add(Me.cmdBlankDatabase)
        Me.Controls.Add(Me.cmdRouteSheet)
        Me.Controls.Add(Me.cmdRefreshSystemData)
        Me.Controls.Add(Me.cmdCreateAuxilaryDrawing)
        Me.Controls.Add(Me.cmdViewReports)
        Me.Controls.Add(Me.cmdCustomerManager)
        Me.Controls.Add(Me.cmdLogOff)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdUserManager)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtServerConnectionStatus)
        Me.Controls.Add(Me._cmdAdjustSystemOptions_0)
        Me.Controls.Add(Me.cmdDownloadAssignments)
        Me.Controls.Add(Me._cmdUpload_0)
        Me.Controls.Add(Me._cmdExit_0)
        Me.Controls.Add(Me._cmdPrepareLocatorAssignments_0)
        Me.Controls.Add(Me._cmdEnterCompletions_0)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMain"
        Me.Frame1.ResumeLayout(False)
        CType(Me.imgDiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAdjustSystemOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDownload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEnterCompletions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPrepareLocatorAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdUpload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
