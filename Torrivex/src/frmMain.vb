' Main menu form shown after login: on load it connects to the server database (and, for locators,
' the local database), decides from the user's category and the connection state which buttons to
' show and where to place them, shows today's announcements, and routes clicks to other forms. The
' fullExit field ties those routes to the Closed handler: handlers that move to another screen
' clear it before closing, so the login form stays open, while a plain close leaves it True and
' closes the login form as well. Downloads run in the DownloadThread background worker, whose
' progress and completion handlers update the status text, the progress bar and the buttons. Most
' state is shared through module-level globals such as UserCategoryID, UserID, ConnectedToServer,
' Settings and the cnn, cnnServerConnection and cnnDocConnection connection objects.
Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Data.Odbc
Imports Torrivex.modGV
Imports Torrivex.modGlobalFunctions
Imports VelviDex.Settings
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports Torrivex.modStartup
Imports VelviDex
Imports VelviDex.CodeConstructionTools
Imports VelviDex.DBStructure
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports Microsoft.Win32
''' <summary>
''' One shared instance is reached through DefInstance; the Closed handler sets it back to Nothing
''' so the next access builds a fresh form.
''' </summary>
Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created anew on every Load.
    ''' </summary>
    Private objAssignment As Torrivex.Assignment
    ''' <summary>
    ''' Starts True so that closing the window directly also closes the login form; navigation
    ''' handlers set it False just before Close so the Closed handler leaves the login form alone.
    ''' </summary>
    Private fullExit As Boolean = True

#Region "Upgrade Support "
    ''' <summary>
    ''' Backing field for DefInstance; it is cleared in the Closed handler.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    ''' <summary>
    ''' True only while the DefInstance getter is running the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmMain
        Get
            ' Builds a new form when there is none yet or the old one was disposed, which happens
            ' once a non-modal form is closed, so callers never get a disposed instance back.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmMain()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the getter's return value.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmMain)
            ' Lets the Closed handler reset the shared instance to Nothing.
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub cmdAdjustSystemOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdjustSystemOptions.Click
        ' ShowDialog blocks until the options form is closed, so the change flags read below
        ' reflect what the user did in that session.
        frmOptions.DefInstance.ShowDialog()
        ' Both flags are evaluated; if either database setting changed, both connection strings
        ' are rebuilt so the server and documents connections stay consistent.
        If frmOptions.DefInstance.WasDatabaseChanged Or frmOptions.DefInstance.WasDatabaseDocsChanged Then

            ServerConnectionString = modGlobalFunctions.GetConnectionString(ConnectionType.Server)
            DocumentsConnectionString = modGlobalFunctions.GetConnectionString(ConnectionType.Documents)
            ' ConnectedToServer is refreshed here because nearly every rights check below reads it
            ' when deciding which buttons to show.
            ConnectedToServer = modStartup_ConnectToServerDatabase()
            ' Keeps the shared server connection object on the newly built connection string.
            cnnServerConnection.ConnectionString = ServerConnectionString
            ' Recomputes the buttons for the new connection state; a failed reconnect hides every
            ' button whose rights check requires the server.
            EnableValidCmdButtons()
        End If

    End Sub

    Private Sub cmdEnterCompletions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnterCompletions.Click
        ''THIS IS TO SAY IF A CLEAR OPTION HAS BEEN CHOSEN, LOAD THEM
        If Settings.ContainsKey(EnumSettings.e_ClearMethod) Then
            ' Clear options are loaded only when setting e_ClearMethod exists and equals 1, and
            ' never for administrators; the ContainsKey test first avoids reading a key that is
            ' not there.
            If Settings.Item(EnumSettings.e_ClearMethod) = 1 Then
                If UserCategoryID <> guUserCategory.Administrator Then
                    ' Fills MyClearOptions before the next form opens, so that form sees the
                    ' current list.
                    LoadClearOptions()
                End If

            End If
        End If
        ' Locators and leadhands go to a new completions form; every other category goes to the
        ' dispatch overview screen.
        If UserCategoryID = guUserCategory.Locator OrElse UserCategoryID = guUserCategory.Leadhand Then
            Dim newform As New frmCompletions()
            newform.Show()
        Else
            Dim newFrm As New frmDispatchOverviewScreen()
            newFrm.Show()
        End If

        ' Cleared before Close so the Closed handler does not shut the login form while the new
        ' screen is open.
        fullExit = False
        Close()


    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Leaves fullExit True, so the Closed handler also closes the login form.
        Me.Close()
    End Sub

    Private Sub cmdPrepareLocatorAssignments_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrepareLocatorAssignments.Click
        ' Uses the shared frmCompletions instance, unlike cmdEnterCompletions_Click, which always
        ' builds a new form.
        frmCompletions.DefInstance.Show()
        fullExit = False
        Close()
    End Sub

    Private Sub cmdUpload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpload.Click
        Try

            Dim strOriginalStatus As String = txtServerConnectionStatus.Text
            Dim successfulUpload As Boolean = False

            ' Hides the action buttons while the upload runs on the UI thread so another operation
            ' cannot be started; EnableValidCmdButtons at the end of the Try shows the permitted
            ' ones again.
            _cmdUpload_0.Visible = False
            cmdChangePassword.Visible = False
            btnSelfAssign.Visible = False
            cmdCreateAuxilaryDrawing.Visible = False
            _cmdEnterCompletions_0.Visible = False
            cmdDownloadWorkInTheField.Visible = False
            'Status Bar Activated
            lblDownloadProgress.Text = "Upload In Progress:"
            lblDownloadProgress.Visible = True
            ' Forces a repaint now, since the upload blocks the UI thread and the label and status
            ' text would otherwise not appear until it finished.
            Me.Refresh()
            txtServerConnectionStatus.Text = "Uploading Work to the Server..."
            txtServerConnectionStatus.Refresh()
            ' Reset in the Finally block on every path.
            Me.Cursor = Cursors.WaitCursor

            ' Reconnects first because the connection may have dropped since Load; when the
            ' connection fails, successfulUpload stays False, so no tracking row is written.
            ConnectedToServer = modStartup_ConnectToServerDatabase()

            If ConnectedToServer Then

                ' The status text reports success or failure only when the server connection was
                ' made.
                successfulUpload = modUpload_PutAssignments()

                If successfulUpload Then
                    txtServerConnectionStatus.Text = "Upload of work assignments has been completed."
                Else
                    txtServerConnectionStatus.Text = "Error in upload. System was unable to complete the request."
                End If
            End If

            If successfulUpload Then
                ' A tracking row with the user's ID is written only after a successful upload.
                Dim sqlStr As String = "insert into tbTracking_Uploads (UserID) values(" & UserID & ")"
                cnnServerConnection.ExecuteNonQuery(sqlStr)
            End If

            ' When setting 54 exists and equals 1 the time log database is also sent; a False
            ' result is turned into an exception so it is reported through the Catch block like
            ' any other failure.
            If Settings.ContainsKey(54) Then
                If Settings.Item(54) = 1 Then
                    If Not Databases.DownloadTimeLogDB() Then Throw New Exception("Timelogs failed to upload")
                End If
            End If
            ' Rights depend on the local assignment count, so after an upload the upload and
            ' download buttons can change visibility.
            EnableValidCmdButtons()

        Catch s As Exception
            ' Errors are shown only when the debug mode is reportError; in any other mode the
            ' failure is silent apart from the status text already set.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUpload_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUpload_Click")
        Finally
            ' Runs on success and on failure, so the progress bar, its label and the cursor are
            ' always restored.
            prgsDownloadStatus.Visible = False
            prgsDownloadStatus.Value = 0
            lblDownloadProgress.Visible = False
            Me.Cursor = Cursors.Default
        End Try


    End Sub


    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ' Load connects once; every later step, including the button rights, reads the
            ' resulting ConnectedToServer value.
            ConnectedToServer = modStartup_ConnectToServerDatabase()

            ' Locators and administrators only get a short message when offline; every other
            ' category gets a longer one and, when online, the connection setup below.
            If (UserCategoryID = guUserCategory.Locator Or UserCategoryID = guUserCategory.Administrator) Then

                If ConnectedToServer = False Then
                    txtServerConnectionStatus.Text = "The system is currently unable to connect to the server database.  Without this there is no way for the system to download new assignments, or upload completed work."

                End If
            Else

                If ConnectedToServer = False Then
                    ' vbNewLine breaks split the message into short lines for the status box.
                    txtServerConnectionStatus.Text = "The system is currently unable to connect " & vbNewLine & "to the server database. Without this most of " & vbNewLine & "the system operations are unavailable. If you " & vbNewLine & "require these functions, please" & vbNewLine & "attempt to connect again, or contact your " & vbNewLine & "system support contact for assistance."

                Else

                    ' Points cnn at the server connection object, so for these categories the cnn
                    ' queries elsewhere in this form run against the server database.
                    cnn = cnnServerConnection

                    ' A separate MySQL connection is opened for documents using the documents
                    ' connection string.
                    cnnDocConnection = New MySQLDB(DocumentsConnectionString)

                End If

            End If

            ' Only online locators open the local database; a failure throws IOException, which
            ' jumps to the Catch block and skips the button setup, centering and announcements
            ' below.
            If UserCategoryID = guUserCategory.Locator And ConnectedToServer Then
                'Start System and test.
                Dim DBConnected As Boolean
                ' The result decides whether the users table is replaced from the server.
                DBConnected = modStartup_ConnectToLocalDatabase()
                If Not DBConnected Then
                    Throw New IOException

                Else

                    'replaces the users table with the most current data from the server
                    modUpload_ReplaceUsersTable()

                End If

            End If


            ' Must run before the first display so unauthorised buttons are never shown.
            EnableValidCmdButtons()

            objAssignment = New Assignment
            'CENTER THE FORM
            With Me
                ' Converting to twips and back leaves plain pixel arithmetic: X = (screen width -
                ' form width) / 2, so a 1920-pixel screen and an 800-pixel form give X = 560; the
                ' width and height of 0 are ignored because only X and Y are specified.
                .SetBounds(CInt(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width)) / 2)), CInt(VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Me.Height)) / 2)), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            End With

            ' Announcements appear in a modal popup during Load, before the menu itself is shown.
            GenerateAnnouncements()

            ' On a first login the menu closes itself and opens the password manager instead;
            ' fullExit is cleared first so the login form survives.
            If firstLogIn Then
                Dim newfrm As Form
                newfrm = New frmPasswordManager
                fullExit = False
                Close()
                newfrm.Show()
            End If

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain_Load: System was unable to complete the operation", "ERROR IN frmMain_Load")
        Finally

        End Try



    End Sub

    ''' <summary>
    ''' Replaces the contents of MyClearOptions with the rows that match the user's category.
    ''' </summary>
    Private Sub LoadClearOptions()
        Try
            Dim dt As DataTable
            Dim cOptions As ClearOptions
            Dim sqlstr As String
            Dim operator1 As String = ""
            ' The comparison operator alone picks the rows: locators get rows whose UserCategoryID
            ' equals 1, everyone else gets rows whose UserCategoryID is not 1.
            If UserCategoryID = guUserCategory.Locator Then
                operator1 = "="
            Else
                operator1 = "<>"
            End If
            ' With operator "=" the query ends in "where UserCategoryID =1"; with "<>" it ends in
            ' "where UserCategoryID <>1".
            sqlstr = "Select * from tbAdmin_ClearOptions where UserCategoryID " & operator1 & 1

            dt = cnn.SelectTable(sqlstr, True, False)
            ' The list is cleared only after the query succeeds, so a failed query leaves the
            ' previous options in place, while repeated successful calls do not pile up
            ' duplicates.
            MyClearOptions.Clear()
            For Each dr As DataRow In dt.Rows

                cOptions = New ClearOptions(dr)
                MyClearOptions.Add(cOptions)

            Next
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "LoadClearOptions: System was unable to complete the operation", "ERROR IN LoadClearOptions")
        End Try


    End Sub

    ''' <summary>
    ''' Runs after every close, whether caused by a navigation handler or by the user.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        If fullExit Then
            ' fullExit still True means no other screen took over, so the login form is closed as
            ' well.
            frmLogin.Close()
            fullExit = False

        End If

        ' Drops the shared instance so the next DefInstance access builds a new, undisposed form.
        DefInstance = Nothing

    End Sub
    ''' <summary>
    ''' Only does anything in December: it checks the holidays table for the following year and
    ''' colours the holiday button to match.
    ''' </summary>
    Private Sub RemindUserOfMissingHolidays()

        If Now.Month = 12 Then
            ' Because + binds tighter than &, Now.Year + 1 is computed before concatenation, so in
            ' December of year N the query counts holidays in year N + 1.
            Dim count As Integer = cnnServerConnection.SelectScalar("Select Count(*) From tbAdmin_Holidays Where Year(HolidayDate) = " & Now.Year + 1, True, False)
            ' No rows produces a popup and a MistyRose button; any rows reset the button to
            ' Gainsboro. Outside December the colour is left as it was.
            If count = 0 Then
                MsgBox("Reminder: There are no holidays entered for " & Now.Year + 1 & _
                vbCrLf & "Please ensure that the correct holidays are added", MsgBoxStyle.OkOnly, "Missing Holidays")
                cmdHolidayTracker.BackColor = Color.MistyRose
            Else
                cmdHolidayTracker.BackColor = Color.Gainsboro
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each block asks one DetermineIf function and sets the matching buttons. Order matters:
    ''' cmdAppointments and cmdMaintanceModule are set in more than one block, so the last block to
    ''' touch them decides, and the password button reads cmdUserManager.Visible, so it must come
    ''' after the user manager block.
    ''' </summary>
    Private Sub EnableValidCmdButtons()
        '************************************************************
        'DETERMINE WHICH CMD BUTTONS THE USER HAS RIGHTS TO 
        'WILL VISIBLY HIDE ANY BUTTONS THEY ARE NOT AUTHORIZED TO ACCESS
        'ON THE MAIN SCREEN
        '************************************************************
        Dim blnUserRights As Boolean

        'DETERMINE ACCESS TO MODULES
        '*******************************************
        'SHOULD ONLY BE CONCERNED WITH IF THE USER CAN 
        'ACCESS THE BUTTONS ON THIS SCREEN
        '*******************************************
        'FIRST SET OF BUTTON
        '************************************
        'GOODNIGHT
        blnUserRights = DetermineIfUserCanViewGoodNight()

        ' Hides or shows the good-night reports button from the category check alone; the
        ' connection state is not involved.
        If blnUserRights = False Then
            btnGoodNight.Visible = False
        Else
            btnGoodNight.Visible = True
        End If

        'HOLIDAY TRACKER
        blnUserRights = DetermineIfUserCanAddHolidays()
        ' Only users with holiday rights get the December reminder, and it runs on every
        ' recompute, so it can pop up more than once in a session.
        If blnUserRights = False Then
            cmdHolidayTracker.Visible = False
        Else
            cmdHolidayTracker.Visible = True
            RemindUserOfMissingHolidays()
        End If

        'UPLOAD
        blnUserRights = DetermineIfUserCanUpload()

        ' The upload button also depends on the local database contents, not just the category.
        If blnUserRights = False Then
            cmdUpload(0).Visible = False
        Else
            cmdUpload(0).Visible = True
        End If
        'TICKET ENTRY
        blnUserRights = DetermineIfUserCanDoCompletions()

        ' Without completion rights the appointments button is hidden here; with them it is left
        ' for the reports block below to decide.
        If blnUserRights = False Then
            cmdEnterCompletions(0).Visible = False
            cmdCustomerManager.Visible = False
            cmdAppointments.Visible = False
        Else
            cmdEnterCompletions(0).Visible = True
            cmdCustomerManager.Visible = True
        End If

        'CREATE AUXILIARY DRAWINGS
        blnUserRights = DetermineIfUserCanDoDrawings()

        If blnUserRights = False Then
            cmdCreateAuxilaryDrawing.Visible = False
        Else
            cmdCreateAuxilaryDrawing.Visible = True

        End If
        'REPORTS
        blnUserRights = DetermineIfUserCanViewReports()
        cmdViewReports.Visible = False
        If blnUserRights = False Then
            cmdViewReports.Visible = False
            cmdRouteSheet.Visible = False
            cmdMaintanceModule.Visible = False
            cmdAppointments.Visible = False
        Else
            cmdViewReports.Visible = True
            ' The route sheet needs setting 34 equal to 1 on top of report rights; AndAlso avoids
            ' reading the setting when the key is missing.
            If Settings.ContainsKey(34) AndAlso Settings(34) = 1 Then
                cmdRouteSheet.Visible = True
            Else
                cmdRouteSheet.Visible = False
            End If

            ' Provisional; the system options block below overrides this with the result of the
            ' adjust-options check.
            cmdMaintanceModule.Visible = True
            ' Dispatchers with report rights still do not get the appointments button.
            If UserCategoryID <> guUserCategory.Dispatcher Then
                cmdAppointments.Visible = True
            Else
                cmdAppointments.Visible = False
            End If
        End If
        'DOWNLOAD
        blnUserRights = DetermineIfUserCanDownload()
        ' The download button follows the category check, the local assignment count and the
        ' connection.
        If blnUserRights = False Then
            cmdDownload(0).Visible = False
        Else
            cmdDownload(0).Visible = True
        End If
        'USER MANAGER
        blnUserRights = DetermineIfUserCanManageUsers()
        ' Only categories allowed to manage users, while connected, see the user manager.
        If blnUserRights = False Then
            cmdUserManager.Visible = False
        Else

            cmdUserManager.Visible = True
        End If
        'ANNOUNCEMENTS
        blnUserRights = DetermineIfUserCanGenerateAnnouncements()
        ' Hides the announcements button for categories that may not create announcements or when
        ' offline.
        If blnUserRights = False Then
            cmdAnnouncements.Visible = False
        Else
            cmdAnnouncements.Visible = True
        End If
        'CHANGE PASSWORD
        If Settings.ContainsKey(12) AndAlso Settings(12) = 1 Then
            ' The password button appears only when setting 12 equals 1 and the user manager is
            ' hidden, so users who can manage users do not get it.
            If cmdUserManager.Visible = True Then
                cmdChangePassword.Visible = False
            Else
                cmdChangePassword.Visible = True

            End If
        Else
            cmdChangePassword.Visible = False
        End If
        'SYSTEM SETTINGS ADJUSTMENT
        blnUserRights = DetermineIfUserCanAdjustOptions()
        ' Final say on cmdMaintanceModule: it follows the adjust-options rights, whatever the
        ' reports block set.
        If blnUserRights = False Then
            cmdAdjustSystemOptions(0).Visible = False
            cmdMaintanceModule.Visible = False
        Else
            cmdAdjustSystemOptions(0).Visible = True
            cmdMaintanceModule.Visible = True
        End If
        'USE TIMELOG
        If Settings.ContainsKey(54) Then
            ' When setting 54 is missing or not 1, neither time log button is changed here, so
            ' both keep whatever visibility they already had.
            If Settings.Item(54) = 1 Then
                blnUserRights = DetermineIfUserCanUseTimeLog()
                If blnUserRights = False Then
                    btnTimeLogger.Visible = False
                    btnUploadTimeLogger.Visible = False
                Else
                    btnTimeLogger.Visible = True
                    btnUploadTimeLogger.Visible = True
                End If
            End If
        End If
        'ASSIGNMENT PREPARATION
        blnUserRights = DetermineIfUserCanPrepareLocatorAssignments()
        ' Assignment preparation is shown only for the category allowed to prepare assignments,
        ' while connected.
        If blnUserRights = False Then
            cmdPrepareLocatorAssignments(0).Visible = False
        Else
            cmdPrepareLocatorAssignments(0).Visible = True
        End If
        'REFRESH SYSTEM DATA
        blnUserRights = DetermineIfUserCanRefreshSystemData()
        ' The refresh and blank-database buttons share one rights check.
        If blnUserRights = False Then
            cmdRefreshSystemData.Visible = False
            cmdBlankDatabase.Visible = False
        Else
            cmdRefreshSystemData.Visible = True
            cmdBlankDatabase.Visible = True
        End If
        'DOWNLOAD WORK IN THE FIELD
        blnUserRights = DetermineIfUserDownloadFieldTickets()
        ' Depends on the local database holding this user's own work, as checked in
        ' DetermineIfUserDownloadFieldTickets.
        If blnUserRights = False Then
            cmdDownloadWorkInTheField.Visible = False
        Else
            cmdDownloadWorkInTheField.Visible = True
        End If
        'BILL EMPLOYEES
        blnUserRights = DetermineIfUserCanBill()

        ' Both billing buttons share one rights check.
        If blnUserRights = False Then
            cmdUpdateBillingRates.Visible = False
            btnBillingHourly.Visible = False
        Else
            cmdUpdateBillingRates.Visible = True
            btnBillingHourly.Visible = True
        End If
        'SELF ASSIGN
        blnUserRights = DetermineIfUserCanSelfAssign()
        ' Self-assignment needs both the category right and a server connection.
        If blnUserRights = False Then
            btnSelfAssign.Visible = False
        Else
            btnSelfAssign.Visible = True
        End If
        'CHANGE INCENTIVE RATES
        blnUserRights = DetermineIfUserCanChangeIncentiveRates()
        ' Both incentive rate buttons share one rights check.
        If blnUserRights = False Then
            btnIncentiveRates.Visible = False
            btnIncentiveRatesHourly.Visible = False
        Else
            btnIncentiveRates.Visible = True
            btnIncentiveRatesHourly.Visible = True
        End If

        ' Positions are applied after visibility is settled; the customer manager button is then
        ' hidden for every user.
        Call PositionButtons()
        'this is temporary until customers manager is built and running
        cmdCustomerManager.Visible = False

    End Sub
    ''' <summary>
    ''' Places buttons on a grid of two columns, x = 6 and x = 216, with rows 36 pixels apart at y =
    ''' 66, 102, 138 and 174, chosen by category; categories not listed keep their designer
    ''' positions.
    ''' </summary>
    Public Sub PositionButtons()
        'GENERAL ROUTINE TO POSITION THE BUTTONS
        'BASED ON USERCATEGORYID
        Try

            ' Only positions change; a hidden button still gets its slot, so the gap stays empty.
            Select Case UserCategoryID
                Case 1

                    cmdDownload(0).Location = New Point(6, 66)
                    cmdEnterCompletions(0).Location = New Point(6, 102)
                    cmdUpload(0).Location = New Point(6, 138)
                    cmdCreateAuxilaryDrawing.Location = New Point(216, 66)
                    cmdDownloadWorkInTheField.Location = New Point(216, 102)
                    cmdChangePassword.Location = New Point(216, 138)

                Case 2
                    cmdPrepareLocatorAssignments(0).Location = New Point(6, 66)
                    cmdUpload(0).Location = New Point(6, 102)

                Case 3
                    cmdEnterCompletions(0).Location = New Point(6, 66)
                    cmdViewReports.Location = New Point(6, 102)
                    cmdRouteSheet.Location = New Point(6, 138)
                    cmdAppointments.Location = New Point(216, 174)

                ' Categories 6 and 4 share the same layout.
                Case 6, 4

                    cmdEnterCompletions(0).Location = New Point(6, 66)
                    cmdAppointments.Location = New Point(6, 102)
                    cmdViewReports.Location = New Point(6, 138)
                    cmdRouteSheet.Location = New Point(6, 174)
                    cmdChangePassword.Location = New Point(216, 66)
                    cmdAnnouncements.Location = New Point(216, 102)
                    cmdMaintanceModule.Location = New Point(216, 138)
                Case 7

                    cmdViewReports.Location = New Point(6, 66)
                    cmdUpdateBillingRates.Location = New Point(6, 102)
                    cmdRouteSheet.Location = New Point(6, 138)

                Case 5

                    cmdAdjustSystemOptions(0).Location = New Point(6, 66)
                    cmdUserManager.Location = New Point(6, 102)
                    cmdViewReports.Location = New Point(6, 138)
                    cmdRouteSheet.Location = New Point(6, 174)

                    cmdBlankDatabase.Location = New Point(216, 66)
                    cmdRefreshSystemData.Location = New Point(216, 102)
                    cmdMaintanceModule.Location = New Point(216, 138)
                    cmdAnnouncements.Location = New Point(216, 174)

            End Select

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "PositionButtons: System was unable to complete the operation", "ERROR IN PositionButtons")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Hiding rather than closing keeps this form alive, so the Closed handler does not run and
    ''' DefInstance still returns the same menu.
    ''' </summary>
    Private Sub btnBillingHourly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBillingHourly.Click
        Try
            Dim newFrm As Form = New frmBillingRatesHourly()

            Me.Hide()
            newFrm.Show()
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUpdateBillingRatesHourly_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUpdateBillingRatesHourly_Click")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the billing buttons: the menu is hidden, not closed, while the incentive
    ''' rates form is open.
    ''' </summary>
    Private Sub btnIncentiveRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncentiveRates.Click
        Try
            Dim newFrm As Form = New frmIncentiveRates()

            Me.Hide()
            newFrm.Show()
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUpdateBillingRates_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUpdateBillingRates_Click")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Hides the menu and opens the hourly incentive rates form.
    ''' </summary>
    Private Sub btnIncentiveHourly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncentiveRatesHourly.Click
        Try
            Dim newFrm As Form = New frmIncentiveRatesHourly()

            Me.Hide()
            newFrm.Show()
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUpdateBillingRates_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUpdateBillingRates_Click")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Hides the menu and opens the billing rates form.
    ''' </summary>
    Private Sub cmdUpdateBillingRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateBillingRates.Click
        Try

            Dim newFrm As Form = New frmBillingRates()

            Me.Hide()
            newFrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUpdateBillingRates_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUpdateBillingRates_Click")

        Finally

        End Try


    End Sub

    '*****************************************************************
    'DETERMINE IF THE USER CAN UPLOAD
    'ONLY LOCATORS ARE ALLOWED TO UPLOAD
    'WHEN THEY ARE CONNECTED TO THE NETWORK
    '*****************************************************************
    Private Function DetermineIfUserCanUpload() As Boolean

        ' Starts True, so a category not listed in the Select keeps the upload right; of the
        ' listed categories only 1 keeps it.
        DetermineIfUserCanUpload = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                DetermineIfUserCanUpload = True
            Case 2
                DetermineIfUserCanUpload = False
            Case 3
                DetermineIfUserCanUpload = False
            Case 4
                DetermineIfUserCanUpload = False
            Case 6
                DetermineIfUserCanUpload = False
            Case 5
                DetermineIfUserCanUpload = False
            Case 7
                DetermineIfUserCanUpload = False

            Case 7
                DetermineIfUserCanUpload = False
        End Select

        If DetermineIfUserCanUpload = True Then
            ' Offline always means no upload, and the function returns at once.
            If Not ConnectedToServer Then DetermineIfUserCanUpload = False : Exit Function


            Try

                ' The local database path is the startup folder joined to DBLocalServer by plain
                ' concatenation; with no file there is nothing to upload.
                If File.Exists(Application.StartupPath & DBLocalServer) Then
                    ''''This will act as a failsafe and will only permit uploads once
                    ''''there is something to upload
                    Dim nCount As Integer
                    ' Uploads are only allowed when the local assignments table has at least one
                    ' row.
                    nCount = cnn.SelectScalar("Select count(AssignmentID) from tbCompletions_Assignments", True, False)
                    If nCount = 0 Then
                        DetermineIfUserCanUpload = False
                    Else
                        ' Compares only the first row the engine returns; if that assignment
                        ' belongs to another user, the status text names that user and the upload
                        ' is refused. For example, a row with CurrentLocatorID 42 and a current
                        ' UserID of 17 gives False.
                        Dim tid As Integer = cnn.SelectScalar("SELECT CurrentLocatorID FROM tbCompletions_Assignments LIMIT 1", True, False)
                        ' The display name is looked up on the server by joining the users table
                        ' to the server's assignments.
                        Dim name As String = cnnServerConnection.SelectScalar("SELECT CONCAT(FirstName, ' ', LastName) AS 'Name' " & _
                                                                              "FROM tbLogin_Users JOIN tbCompletions_Assignments ON " & _
                                                                              "tbLogin_Users.UserID = tbCompletions_Assignments.CurrentLocatorID WHERE " & _
                                                                              "UserID = " & tid & " group by FirstName, LastName", True, False)
                        If tid <> UserID Then
                            txtServerConnectionStatus.Text = "There are current tickets from " & name & " still downloaded, please upload these tickets first"
                            DetermineIfUserCanUpload = False
                        End If
                    End If
                Else
                    DetermineIfUserCanUpload = False
                End If

            Catch s As Exception
                ' Any query failure refuses the upload.
                DetermineIfUserCanUpload = False
            End Try

        End If

    End Function

    '*****************************************************************
    'DETERMINE IF THE USER CAN VIEW ANNOUNCEMENTS
    'ALL USERS EXCEPT LOCATORS ARE ALLOWED TO VIEW ANNOUNCEMENTS
    '*****************************************************************
    Private Function DetermineIfUserCanGenerateAnnouncements() As Boolean

        ' Categories 3, 4, 5 and 6 may create announcements, 1, 2 and 7 may not, and any other
        ' category keeps the default True; being offline always gives False.
        DetermineIfUserCanGenerateAnnouncements = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                DetermineIfUserCanGenerateAnnouncements = False
            Case 2
                DetermineIfUserCanGenerateAnnouncements = False
            Case 3
                DetermineIfUserCanGenerateAnnouncements = True
            Case 4
                DetermineIfUserCanGenerateAnnouncements = True
            Case 6
                DetermineIfUserCanGenerateAnnouncements = True
            Case 5
                DetermineIfUserCanGenerateAnnouncements = True
            Case 7
                DetermineIfUserCanGenerateAnnouncements = False

        End Select
        If ConnectedToServer = False Then DetermineIfUserCanGenerateAnnouncements = False

        Return DetermineIfUserCanGenerateAnnouncements

    End Function

    '*****************************************************************
    'DETERMINE IF THE USER CAN MANAGE USERS
    '*****************************************************************
    Private Function DetermineIfUserCanManageUsers() As Boolean
        ' Only category 6 and unlisted categories get True from the Select, and only while
        ' connected.
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = False
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = True
            Case 5
                blnReturned = False
            Case 7
                blnReturned = False

        End Select
        If ConnectedToServer = False Then blnReturned = False

        DetermineIfUserCanManageUsers = blnReturned

    End Function

    '*****************************************************************
    'DETERMINE IF THE USER CAN VIEW REPORTS
    '*****************************************************************
    Private Function DetermineIfUserCanViewReports() As Boolean
        ' Categories 3, 4, 6 and 7, plus unlisted ones, may view reports while connected.
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = False
            Case 3
                blnReturned = True
            Case 4
                blnReturned = True
            Case 6
                blnReturned = True
            Case 5
                blnReturned = False
            Case 7
                blnReturned = True

        End Select
        If ConnectedToServer = False Then blnReturned = False

        DetermineIfUserCanViewReports = blnReturned
    End Function

    '*************************************************************
    'USED FOR REFRESHING THE DATA THROUGHOUT THE SYSTEM
    'CALLED FROM THE ADMIN SCREEN
    '*************************************************************
    Private Function DetermineIfUserCanRefreshSystemData() As Boolean
        ' Only category 5 and unlisted categories may refresh system data, and only while
        ' connected.
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = False
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = False
            Case 5
                blnReturned = True
            Case 7
                blnReturned = False

        End Select
        If ConnectedToServer = False Then blnReturned = False

        DetermineIfUserCanRefreshSystemData = blnReturned
    End Function

    '$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$
    'THIS ROUTINE PRECEEDS THE UPLOAD ROUTINE.  CALLED FROM THE ADMIN
    'SCREEN.  USED FOR PREPARING THE UPLOAD TYPE PROGRAM
    '$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$
    Private Function DetermineIfUserCanPrepareLocatorAssignments() As Boolean
        ' Only category 2 and unlisted categories may prepare assignments, and only while
        ' connected.
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = True
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = False
            Case 5
                blnReturned = False
            Case 7
                blnReturned = False

        End Select
        If ConnectedToServer = False Then blnReturned = False

        DetermineIfUserCanPrepareLocatorAssignments = blnReturned
    End Function

    '************************************************************************************************************
    'DETERMINE IF THIS USER CAN DOWNLOAD.  A LOCATOR MAY ONLY DOWNLOAD WHEN THE LOCAL DB EXISTS
    'AND HOLDS NO ASSIGNMENTS
    '************************************************************************************************************
    Private Function DetermineIfUserCanDownload() As Boolean
        ' Category 1 may download only when the local database file exists and holds no
        ' assignments; the other listed categories never may; unlisted categories keep True.
        ' Offline always gives False.
        DetermineIfUserCanDownload = True
        Select Case UserCategoryID
            Case 1
                DetermineIfUserCanDownload = True
                If File.Exists(Application.StartupPath & DBLocalServer) Then
                    Try
                        Dim nCount As Integer
                        ' A non-zero count blocks the download, so local work must be uploaded
                        ' before new work comes in.
                        nCount = cnn.SelectScalar("Select count(AssignmentID) from tbCompletions_Assignments", True, False)
                        If nCount <> 0 Then
                            DetermineIfUserCanDownload = False
                        End If
                    Catch
                        ' Unlike the upload check, a failing count query here still allows the
                        ' download.
                        DetermineIfUserCanDownload = True
                    End Try
                Else
                    ' Without the local database file, category 1 cannot download.
                    DetermineIfUserCanDownload = False
                End If

            Case 2
                DetermineIfUserCanDownload = False
            Case 3
                DetermineIfUserCanDownload = False
            Case 4
                DetermineIfUserCanDownload = False
            Case 6
                DetermineIfUserCanDownload = False
            Case 5
                DetermineIfUserCanDownload = False
            Case 7
                DetermineIfUserCanDownload = False
        End Select
        If ConnectedToServer = False Then DetermineIfUserCanDownload = False

    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE SYSTEM PREFERENCES
    'OPTIONS AND SETTINGS SCREEN
    '********************************************************
    Private Function DetermineIfUserCanAdjustOptions() As Boolean
        ' Only category 5 and unlisted categories get True; no connection check is made.
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = False
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = False
            Case 5
                blnReturned = True
            Case 7
                blnReturned = False

        End Select
        DetermineIfUserCanAdjustOptions = blnReturned
    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE SYSTEM TIMELOG
    '
    '********************************************************
    Private Function DetermineIfUserCanUseTimeLog() As Boolean
        ' Starts False, so only category 1 may use the time log; no connection check is made.
        Dim blnReturned As Boolean
        blnReturned = False
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = True
            Case 2
                blnReturned = False
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = False
            Case 5
                blnReturned = False
            Case 7
                blnReturned = False

        End Select
        Return blnReturned
    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE DOWNLOAD IN THE FIELD
    'MENU SELECTION ON THE MAIN SCREEN
    '********************************************************
    Private Function DetermineIfUserDownloadFieldTickets() As Boolean
        ' Category 1 gets True only when the local database holds work and every local assignment
        ' belongs to this user; any other category gets False.
        Try
            Dim blnReturned As Boolean
            Dim nCountLocal As Integer
            Dim blnDatabaseExists As Boolean
            Dim nCountAssign As Integer
            Dim nCountRecall As Integer
            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = True
                    ' The flag starts True and is set False when either local table has rows, so
                    ' True here means both tables are empty or the count query failed.
                    blnDatabaseExists = True
                    If File.Exists(Application.StartupPath & DBLocalServer) Then
                        Try
                            nCountLocal = cnn.SelectScalar("Select count(AssignmentID) from tbCompletions_Assignments", True, False)

                            If nCountLocal <> 0 Then
                                blnDatabaseExists = False
                            End If
                            nCountRecall = cnn.SelectScalar("Select count(PrimaryID) from tbCompletions_Primary", True, False)
                            If nCountRecall <> 0 Then
                                blnDatabaseExists = False

                            End If

                        Catch
                            blnDatabaseExists = True
                        End Try
                    Else
                        ' With no local database file this returns the flag's starting value of
                        ' True straight away, before the connection check below runs.
                        Return blnDatabaseExists
                    End If

                    ' With no local work there is nothing to add to in the field, so the right is
                    ' refused.
                    If blnDatabaseExists Then
                        blnReturned = False
                    Else
                        If blnDatabaseExists = False Then
                            ' Counts local assignments owned by someone else; for example, five
                            ' rows all with CurrentLocatorID equal to UserID give 0 and keep True,
                            ' while one foreign row gives False.
                            nCountAssign = cnn.SelectScalar("Select count(AssignmentID) from tbCompletions_Assignments where CurrentLocatorID <> " & UserID, True, False)

                            If nCountAssign <> 0 Then
                                blnReturned = False
                            End If
                        End If
                    End If

                Case Else
                    blnReturned = False

            End Select
            ' Offline always gives False for the paths that reach this line.
            If ConnectedToServer = False Then blnReturned = False
            DetermineIfUserDownloadFieldTickets = blnReturned

        Catch s As Exception
            ' A failure in the final count query lands here and gives False.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanAddTickets: System was unable to complete the operation", "ERROR IN DetermineIfUserCanAddTickets")
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Only category 7 and unlisted categories may bill; the connection state is not checked.
    ''' </summary>
    Private Function DetermineIfUserCanBill() As Boolean
        Try
            Dim blnReturned As Boolean
            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = False
                Case 2
                    blnReturned = False
                Case 3
                    blnReturned = False
                Case 4
                    blnReturned = False
                Case 6
                    blnReturned = False
                Case 5
                    blnReturned = False
                Case 7
                    blnReturned = True

            End Select
            DetermineIfUserCanBill = blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanBill: System was unable to complete the operation", "ERROR IN DetermineIfUserCanAddTickets")
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Only category 7 and unlisted categories may change incentive rates, and only while
    ''' connected.
    ''' </summary>
    Private Function DetermineIfUserCanChangeIncentiveRates() As Boolean
        Dim blnReturned As Boolean
        blnReturned = True
        'TEST THE USER CAT.
        Select Case UserCategoryID
            Case 1
                blnReturned = False
            Case 2
                blnReturned = False
            Case 3
                blnReturned = False
            Case 4
                blnReturned = False
            Case 6
                blnReturned = False
            Case 5
                blnReturned = False
            Case 7
                blnReturned = True

        End Select
        If ConnectedToServer = False Then blnReturned = False

        DetermineIfUserCanChangeIncentiveRates = blnReturned
    End Function

    ''' <summary>
    ''' Only category 1 and unlisted categories may self-assign, and only while connected.
    ''' </summary>
    Private Function DetermineIfUserCanSelfAssign() As Boolean

        Try
            Dim blnReturned As Boolean
            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = True
                Case 2
                    blnReturned = False
                Case 3
                    blnReturned = False
                Case 4
                    blnReturned = False
                Case 6
                    blnReturned = False
                Case 5
                    blnReturned = False
                Case 7
                    blnReturned = False

            End Select
            If ConnectedToServer = False Then blnReturned = False


            Return blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanSelfAssign: System was unable to complete the operation", "ERROR IN DetermineIfUserCanSelfAssign")
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Categories 4 and 6, plus unlisted ones, see the good-night reports; no connection check is
    ''' made.
    ''' </summary>
    Private Function DetermineIfUserCanViewGoodNight() As Boolean

        Try
            Dim blnReturned As Boolean
            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = False
                Case 2
                    blnReturned = False
                Case 3
                    blnReturned = False
                Case 4
                    blnReturned = True
                Case 6
                    blnReturned = True
                Case 5
                    blnReturned = False
                Case 7
                    blnReturned = False

            End Select


            Return blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanViewGoodNight: System was unable to complete the operation", "ERROR IN DetermineIfUserCanViewGoodNight")
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Only category 6 and unlisted categories may add holidays; no connection check is made.
    ''' </summary>
    Private Function DetermineIfUserCanAddHolidays() As Boolean

        Try
            Dim blnReturned As Boolean
            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = False
                Case 2
                    blnReturned = False
                Case 3
                    blnReturned = False
                Case 4
                    blnReturned = False
                Case 6
                    blnReturned = True
                Case 5
                    blnReturned = False
                Case 7
                    blnReturned = False

            End Select


            Return blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanAddHolidays: System was unable to complete the operation", "ERROR IN DetermineIfUserCanAddHolidays")
            Return False
        Finally

        End Try

    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE ADD NEW TICKETS
    '********************************************************
    Private Function DetermineIfUserCanAddTickets() As Boolean
        Try
            Dim blnReturned As Boolean

            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = True
                Case 2
                    blnReturned = False
                Case 3
                    blnReturned = True
                Case 4
                    blnReturned = True
                Case 6
                    blnReturned = True
                Case 5
                    blnReturned = True
                Case 7
                    blnReturned = False
            End Select
            DetermineIfUserCanAddTickets = False

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanAddTickets: System was unable to complete the operation", "ERROR IN DetermineIfUserCanAddTickets")
            Return False
        Finally

        End Try

    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE AUXILIARY TAB
    'FOR USER CONVENIENCE TO PRINT DRAWINGS BEFORE THEY
    'ENTER THEIR ASSIGNMENTS
    '********************************************************
    Private Function DetermineIfUserCanDoDrawings() As Boolean


        ' Starts False and only category 1 gets True, so unlisted categories are refused here.
        Try
            Dim blnReturned As Boolean

            blnReturned = False
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = True
                Case Else
                    blnReturned = False
            End Select
            DetermineIfUserCanDoDrawings = blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "DetermineIfUserCanDoDrawings: System was unable to complete the operation", "ERROR IN DetermineIfUserCanDoDrawings")
            Return False
        Finally

        End Try

    End Function

    '********************************************************
    'DETERMINES IF A USER MAY ACCESS THE COMPLETIONS TAB
    'TO ENTER LOCATES
    '********************************************************
    Private Function DetermineIfUserCanDoCompletions() As Boolean

        ' Categories 3, 4 and 6, plus unlisted ones, always get True; 2, 5 and 7 never do;
        ' category 1 needs assignments of its own in the cnn database.
        Try

            Dim blnReturned As Boolean
            Dim nCountModified As Integer

            blnReturned = True
            'TEST THE USER CAT.
            Select Case UserCategoryID
                Case 1
                    blnReturned = True
                    'THIS IS TO FORCE LOCATORS TO DOWNLOAD ASSIGNMENTS
                    'THEY MUST HAVE SOME ASSIGNMENTS TO OPEN THE COMPLETIONS TAB
                    nCountModified = 0
                    Try
                        ' A zero result leaves category 1 without the completions button until
                        ' assignments are downloaded.
                        nCountModified = cnn.SelectScalar("Select * from tbCompletions_Assignments where CurrentLocatorID = " & UserID, True, False)
                    Catch
                        ' A failed query refuses access instead of being reported.
                        Return False
                    End Try

                    If nCountModified = 0 Then
                        blnReturned = False
                    End If

                Case 2
                    blnReturned = False

                Case 3
                    blnReturned = True

                Case 4
                    blnReturned = True

                Case 6
                    blnReturned = True
                Case 5
                    blnReturned = False
                Case 7
                    blnReturned = False

            End Select
            DetermineIfUserCanDoCompletions = blnReturned

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.DetermineIfUserCanDoCompletions: System was unable to complete the operation", "ERROR IN frmMain.DetermineIfUserCanDoCompletions")
            Return False
        Finally

        End Try

    End Function

    Private Sub _cmdExit_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdExit_0.Click
        ' Closes the login form and this form, then ends the application's message loops through
        ' Application.Exit.
        frmLogin.Close()
        Me.Close()
        System.Windows.Forms.Application.Exit()

    End Sub

    Private Sub cmdLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogOff.Click
        Try
            ' Shows the shared login instance, then clears fullExit so the Closed handler does not
            ' close the login form that was just shown.
            Torrivex.frmLogin.DefInstance.Show()
            fullExit = False
            Close()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdLogOff_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdLogOff_Click")

        Finally

        End Try


    End Sub

    Private Sub cmdUserManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUserManager.Click
        Try

            Dim newfrm As Form = New frmUserManagerImproved()
            ' Cleared before Close so the login form stays open while the user manager is in use.
            fullExit = False
            Me.Close()
            newfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUserManager_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUserManager_Click")

        Finally

        End Try


    End Sub

    Private Sub btnCustomerManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomerManager.Click
        Try

            Dim newfrm As Form = New frmCustomers()
            ' Opens alongside the menu without hiding it.
            newfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUserManager_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUserManager_Click")

        Finally

        End Try


    End Sub

    Private Sub cmdViewReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewReports.Click
        Try
            ' Reports open alongside the menu, which stays visible.
            Dim newFrm As Form = New frmReports
            newFrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdViewReports_Click(ByVal: System was unable to complete the operation", "ERROR IN frmMain.cmdViewReports_Click(ByVal")

        Finally

        End Try


    End Sub
    '******************************************************************************
    'ALLOWS FOR ADMINISTRATOR TO CONNECT AND REFRESH ALL SYSTEM INFO
    '******************************************************************************
    Private Sub cmdRefreshSystemData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshSystemData.Click
        Try
            Dim flgOperation As MsgBoxResult

            flgOperation = MsgBox("Are you sure you wish to regenerate the local system data? " & vbNewLine & _
                                  "this will not erase any work you have completed so far, or " & vbNewLine & _
                                  "remove any locates stored on this computer, but it will " & vbNewLine & _
                                  "refresh the login information, along with the administration " & vbNewLine & _
                                  "tables.  If you are not sure you want to do this please " & vbNewLine & _
                                  "consult your IT support contacts for instructions. ", MsgBoxStyle.YesNo, "WARNING: YOU HAVE SELECTED TO RESTORE THE SYSTEM DEFAULTS")

            ' Only an explicit Yes refreshes; the helper's Boolean result picks the success or
            ' failure message.
            If flgOperation = MsgBoxResult.Yes Then

                If modUpload_RefreshAdminTables() Then
                    MsgBox("Sytem data restored.")
                Else
                    MsgBox("The system data could not be refreshed. Check the connection to the server and try again.", MsgBoxStyle.Exclamation)
                End If

            End If
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "cmdRefreshSystemData_Click: System was unable to complete the operation", "ERROR IN cmdRefreshSystemData_Click")

        Finally

        End Try

    End Sub

    Private Sub cmdCreateAuxilaryDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateAuxilaryDrawing.Click
        Try

            ' Uses the form's shared instance from GetInstance, then hides the menu instead of
            ' closing it.
            Dim AuxFrm As Form = frmAuxiliaryDrawing.GetInstance
            AuxFrm.Show()
            Me.Hide()
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "cmdCreateAuxilaryDrawing_Click: System was unable to complete the operation", "ERROR IN cmdCreateAuxilaryDrawing_Click")

        Finally

        End Try

    End Sub

    Private Sub cmdBlankDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlankDatabase.Click
        Try
            Dim flgOperation As MsgBoxResult
            flgOperation = MsgBox("You have requested that the current local database " & vbNewLine & _
                                  "be completely erased.  This is a VERY dangerous operation" & vbNewLine & _
                                  "and should only be attempted by trained support personnel." & vbNewLine & _
                                  "Any work recorded will be completely destroyed and be " & vbNewLine & _
                                  "unrecoverable.  Are you completely sure you wish to continue?", MsgBoxStyle.OkCancel, "CONFIRM DELETION OPERATION")
            ' Only Cancel aborts; with OkCancel, closing the dialog from its title bar also
            ' returns Cancel.
            If flgOperation = MsgBoxResult.Cancel Then MsgBox("Operation aborted, the database will remain intact.", MsgBoxStyle.Information, "OPERATION CANCELLED") : Exit Sub
            ' Connects to the local database first, then clears it and drops the excavators table.
            modStartup_ConnectToLocalDatabase()
            modUpload_ClearLocalDatabase()
            modUpload_DeleteLocalTable("tbAdmin_Excavators")
            MsgBox("Operation completed, the database is reset.", MsgBoxStyle.Information, "OPERATION COMPLETED")

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "cmdBlankDatabase_Click: System was unable to complete the operation", "ERROR IN cmdBlankDatabase_Click")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Checks the server for an assignment already held by this user, builds a filter that excludes
    ''' every assignment already stored locally, counts what is left on the server, and downloads it
    ''' with a retry prompt.
    ''' </summary>
    Private Sub cmdDownloadWorkInTheField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim flgConnectedOK As Boolean
            Dim bResult As Boolean = True
            Dim nCount As Integer
            Dim sSQL As String

            ' Hidden while the request runs; every exit path below shows it again.
            cmdDownloadWorkInTheField.Visible = False
            txtServerConnectionStatus.Text = "Downloading new work..."
            flgConnectedOK = False

            'tries to see if you are currently working on the field
            If ConnectedToServer Then
                Try
                    ' A zero result or an exception both mean the server holds no assignment for
                    ' this user, and both are treated as not connected.
                    Dim nID As Integer = cnnServerConnection.SelectScalar("Select AssignmentID from tbCompletions_Assignments where CurrentLocatorID =" & _
                                                                            UserID, True, False)
                    If nID = 0 Then
                        flgConnectedOK = False
                    Else
                        flgConnectedOK = True
                    End If
                Catch
                    flgConnectedOK = False
                End Try
            Else
                flgConnectedOK = False
            End If
            'checks to see that you are currently working a locator (and can find your assignment id)
            If Not flgConnectedOK Then
                MsgBox("The system is currently unable to connect to the central " & vbNewLine & _
                       "office server.  As such it is unable to retrieve any new " & vbNewLine & _
                       "tickets that might be available.  If possible, please " & vbNewLine & _
                       "acquire a more stable connection and try again.", MsgBoxStyle.Exclamation, "ERROR CONNECTING WITH THE CENTRAL SERVER")
                txtServerConnectionStatus.Text = "Cannot connect to server"
                cmdDownloadWorkInTheField.Visible = True
                Exit Sub
            Else

                ' With local IDs 10 and 11 and UserID 5 the filter becomes " where
                ' CurrentLocatorID=5  and AssignmentID <> 10 and AssignmentID <> 11".
                sSQL = " where CurrentLocatorID=" & UserID & " "

                ''Go through all the current assignments
                Dim dtable As DataTable
                dtable = cnn.SelectTable("Select * from tbCompletions_Assignments", True, False)
                For Each dr As DataRow In dtable.Rows
                    sSQL = sSQL & " and AssignmentID <> " & dr("AssignmentID")
                Next
            End If
            'excludes any assignments already in the field
            nCount = cnnServerConnection.SelectScalar("Select count(AssignmentID) from tbCompletions_Assignments " & sSQL, True, False)

            bResult = False
            'if there are no new sheets then jump out
            If nCount <> 0 Then
                Dim bSuccess As Boolean = True
                'once something is downloaded everything is good
                While Not bResult And bSuccess

                    bResult = modUpload_GetAssignments(True, Nothing)

                    ' After each attempt the documents connection is pointed at cnn.
                    modGV.cnnDocConnection = cnn

                    If Not bResult Then
                        Dim flgTryAgain As MsgBoxResult

                        flgTryAgain = MsgBox("The system was unable to download the requested work. This is usually due to network " & vbNewLine & _
                                                 "connectivity errors during transmission.  Would you like to try again?", MsgBoxStyle.YesNo, "ERROR:UNABLE TO COMPLETE THE TRANSFER")

                        If flgTryAgain = MsgBoxResult.Yes Then

                            bSuccess = True
                        Else
                            bSuccess = False
                        End If

                    End If
                End While
            Else
                MsgBox("There are no additional locates available for download at this time. " & vbNewLine & "If you were expecting to receive some please contact central dispatch " & vbNewLine & "for confirmation.", _
                       MsgBoxStyle.Exclamation, "NO ADDITIONAL LOCATES AVAILABLE")
                txtServerConnectionStatus.Text = "No new work to download."
                cmdDownloadWorkInTheField.Visible = True
                Exit Sub

            End If

            ' The status reflects the last attempt: success, or failure after the user declined to
            ' retry.
            If bResult Then
                txtServerConnectionStatus.Text = "Download in the Field Complete"
            Else
                txtServerConnectionStatus.Text = "Download in the Field Failed"
            End If
            cmdDownloadWorkInTheField.Visible = True

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "cmdDownloadWorkInTheField_Click: System was unable to complete the operation", "ERROR IN cmdDownloadWorkInTheField_Click")
            cmdDownloadWorkInTheField.Visible = True
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows a numbered popup of the announcements whose date range covers today and whose
    ''' UserCategoryID is 0 or the user's category.
    ''' </summary>
    Private Function GenerateAnnouncements() As Boolean
        Try

            If ConnectedToServer Then

                Dim nCount As Integer
                Dim dt As DataTable
                Dim sAnn As String
                Dim result As DBResult
                Dim sql As String
                ' Parts are joined without zero padding, so month 3 day 7 gives a string ending in
                ' "-3-7".
                Dim today As String = Now.Year & "-" & Now.Month & "-" & Now.Day
                ' Rows with UserCategoryID 0 match every user; the order by startDate sets the
                ' numbering in the popup.
                sql = "select * from tbAdmin_Announcements where startDate <= '" & today & "' and endDate >= '" & today & "' and (UserCategoryID = 0 or UserCategoryID = " & UserCategoryID & ") order by startDate"

                result = cnnServerConnection.SelectTable(sql, True, False)

                ' DirectCast throws when the result is not a DataTable, which ends up in the Catch
                ' block.
                dt = DirectCast(result.result, DataTable)

                sAnn = String.Empty
                nCount = 1
                For Each dr As DataRow In dt.Rows
                    ' Builds entries such as "1) first message" followed by a blank line, then "2)
                    ' ..." for the next row.
                    sAnn = sAnn & nCount & ") " & dr.Item("message") & vbCrLf & vbCrLf
                    nCount = nCount + 1
                Next

                ' An empty string means no rows, so no popup is shown.
                If sAnn <> String.Empty Then
                    Dim fAnn As New frmPopupMesg
                    fAnn.Message = sAnn
                    fAnn.ShowDialog()
                End If
            End If

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "There has been an error generating Announcments: Please check your internet connection", "ERROR IN GenerateAnnouncements")
        End Try

    End Function
    Private Sub cmdAnnouncements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnouncements.Click
        Try

            ' Opens alongside the menu without hiding it.
            Dim newfrm As Form = New frmAnnouncements()
            newfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdAnnouncements_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdAnnouncements_Click")

        Finally

        End Try
    End Sub

    Private Sub cmdAppointments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppointments.Click
        Try

            ' Opens the scheduler alongside the menu.
            Dim newfrm As Form = New frmMeetScheduler()
            newfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdAnnouncements_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdAnnouncements_Click")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Handles both download buttons and tells them apart by the sender's Name: the assignments
    ''' button rebuilds the local database and refreshes admin tables before the worker runs with
    ''' False, the field button starts the worker with True directly.
    ''' </summary>
    Private Sub cmdDownload_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownloadWorkInTheField.Click, cmdDownloadAssignments.Click

        Try


            Dim ButtonPressed As Button = DirectCast(sender, Button)

            txtServerConnectionStatus.Text = "Downloading Work from the Server"

            Me.Refresh()
            ConnectedToServer = modStartup_ConnectToServerDatabase()

            ' Exit Try still runs the Finally block, so only the cursor is reset; the buttons are
            ' not hidden yet at this point.
            If Not ConnectedToServer Then Exit Try
            SetDateTime.UpdateSystemTime()

            ' Hides every action that could start another transfer; RunWorkerAsync throws if the
            ' worker is already busy.
            cmdUpload(0).Visible = False
            cmdDownload(0).Visible = False
            cmdChangePassword.Visible = False
            cmdCreateAuxilaryDrawing.Visible = False
            btnSelfAssign.Visible = False
            cmdDownloadWorkInTheField.Visible = False
            btnTimeLogger.Visible = False
            btnUploadTimeLogger.Visible = False
            prgsDownloadStatus.Value = 0
            prgsDownloadStatus.Visible = True
            lblDownloadProgress.Text = "Download In Progress:"
            lblDownloadProgress.Visible = True
            ' The bar starts at 5; the full download adds another 5 below before the worker
            ' starts.
            prgsDownloadStatus.Value += 5
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor
            Dim bSuccess As Boolean
            If ButtonPressed.Name = "cmdDownloadAssignments" Then


                ' Time log data is handled first; a False result becomes an exception reported by
                ' the Catch block.
                If Settings.ContainsKey(54) Then
                    If Settings.Item(54) = 1 Then
                        If Not Databases.DownloadTimeLogDB() Then Throw New Exception("Timelogs failed to download")
                    End If
                End If

                txtServerConnectionStatus.Text = "Refreshing the admin tables" & vbCrLf & txtServerConnectionStatus.Text
                Me.Refresh()
                ' The local database is emptied before it is rebuilt, so a failed rebuild leaves
                ' it empty and the user is asked to download again.
                modUpload_ClearLocalDatabase()
                bSuccess = modUpload_BuildLocalDatabase()


                ' Restores the progress controls and buttons before leaving; the Finally block
                ' still resets the cursor.
                If Not bSuccess Then
                    MsgBox("Local Database rebuild failed.  Please try download again.")
                    prgsDownloadStatus.Visible = False
                    prgsDownloadStatus.Value = 0
                    lblDownloadProgress.Visible = False
                    EnableValidCmdButtons()
                    Exit Sub
                End If

                prgsDownloadStatus.Value += 5
                Me.Refresh()
                ' A failed admin refresh stops before the worker starts, so no assignments are
                ' fetched into a partly set-up database.
                If Not modUpload_RefreshAdminTables() Then
                    MsgBox("Failed to refresh Admin tables - Check your internet connection and attempt download again.")
                    txtServerConnectionStatus.Text = "Failed to Download - Verify you have a Valid Internet Connection, then try again.  If you continue to have troubles contact your supervisor."
                    txtServerConnectionStatus.Refresh()
                    prgsDownloadStatus.Visible = False
                    prgsDownloadStatus.Value = 0
                    lblDownloadProgress.Visible = False
                    EnableValidCmdButtons()
                    cmdCancelDownload.Visible = False
                    Exit Sub
                End If
                ' RunWorkerAsync returns at once; the Finally resets the cursor while the download
                ' continues, and the completion handler restores the buttons.
                DownloadThread.RunWorkerAsync(False)
                ' Only the full download offers a cancel button.
                cmdCancelDownload.Visible = True
            Else
                cmdEnterCompletions(0).Visible = False
                ' The field download hides the completions button too and gives no cancel option.
                DownloadThread.RunWorkerAsync(True)
            End If
            Me.Refresh()
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdDownloadAssignments.Click: System was unable to complete the operation", "ERROR IN frmMain.cmdDownloadAssignments.Click")
            prgsDownloadStatus.Visible = False
            prgsDownloadStatus.Value = 0
            lblDownloadProgress.Visible = False
            EnableValidCmdButtons()

        Finally
            Me.Cursor = Cursors.Default


        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and passes the worker itself to the download routine so progress can
    ''' be reported back through ProgressChanged.
    ''' </summary>
    Private Sub DownloadThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles DownloadThread.DoWork
        Dim bResult As Boolean = False
        Dim bSuccess As Boolean = True

        ' once something is downloaded everything is good
        While Not bResult And bSuccess
            'the return true is if there is anything to download
            'the return false is if there was an error in the download
            bResult = modUpload_GetAssignments(CBool(e.Argument), DownloadThread)

            If Not bResult Then
                Dim flgTryAgain As MsgBoxResult

                flgTryAgain = MsgBox("The system was unable to download the requested work. This is usually due to network " & vbNewLine & _
                                         "connectivity errors during transmission.  Would you like to try again?", MsgBoxStyle.YesNo, "ERROR:UNABLE TO COMPLETE THE TRANSFER")

                If flgTryAgain = MsgBoxResult.Yes Then
                    bSuccess = True
                Else
                    bSuccess = False
                End If

            End If

        End While
        ' A successful download writes a tracking row even if cancellation was requested
        ' meanwhile.
        If bResult Then
            Dim sqlstr As String
            sqlstr = "insert into tbTracking_Downloads (UserID) values (" & UserID & ")"
            cnnServerConnection.ExecuteNonQuery(sqlstr)
        End If

        ' Cancellation is only looked at once the retry loop ends; setting e.Cancel makes
        ' RunWorkerCompleted take its cancelled branch and clear the local database.
        If DownloadThread.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so controls can be touched here. Each code adds a status line and
    ''' moves the bar; codes 0 to 6 add 55 in total, so a full download reaches 65 and a field
    ''' download 60 before code 8 sets 100 and hides the bar.
    ''' </summary>
    Private Sub DownloadThread_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles DownloadThread.ProgressChanged
        Dim statusLine As String = txtServerConnectionStatus.Text
        Select Case e.ProgressPercentage
            Case 0
                statusLine = "Verfying the Database"
                prgsDownloadStatus.Value += 5
                Me.Refresh()
            Case 1
                statusLine = "Refreshing Admin Tables"
                prgsDownloadStatus.Value += 5
                Me.Refresh()
            Case 2
                statusLine = "Downloading Assignments"
                prgsDownloadStatus.Value += 10
                Me.Refresh()
            Case 3
                statusLine = "Downloading Primary Sheets"
                prgsDownloadStatus.Value += 5
                Me.Refresh()
            Case 4
                statusLine = "Downloading Auxiliary Details"
                prgsDownloadStatus.Value += 20
                Me.Refresh()
            Case 5
                statusLine = "Downloading Billing Details"
                prgsDownloadStatus.Value += 5
                Me.Refresh()
            Case 6
                statusLine = "Downloading Supplemental Documentation"
                prgsDownloadStatus.Value += 5
                Me.Refresh()
            Case 8
                statusLine = "Download Complete"
                prgsDownloadStatus.Value = 100
                prgsDownloadStatus.Visible = False
                prgsDownloadStatus.Value = 0
                lblDownloadProgress.Visible = False
                Me.Refresh()
            Case 9 ' time log message
                ' Code 9 carries its own text in UserState.
                statusLine = e.UserState.ToString()
            Case Else
                ' Any other code, including 7, adds an empty line.
                statusLine = String.Empty
        End Select
        ' New lines are put in front, so the newest status is always on top.
        txtServerConnectionStatus.Text = statusLine & vbCrLf & txtServerConnectionStatus.Text

    End Sub

    Private Sub DownloadThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles DownloadThread.RunWorkerCompleted
        ' A cancelled download empties the local database so no partial work is left, then
        ' restores the buttons.
        If e.Cancelled Then
            modUpload_ClearLocalDatabase()
            cmdCancelDownload.Visible = False
            cmdDownload(0).Visible = True
            prgsDownloadStatus.Visible = False
            prgsDownloadStatus.Value = 0
            lblDownloadProgress.Visible = False
            EnableValidCmdButtons()
            txtServerConnectionStatus.Text = "Download Cancelled."
        Else
            ' An empty summary is treated as a failed download.
            Dim SummaryInfo As String = modUpload_GetSummaryInformation()


            If SummaryInfo <> String.Empty Then
                txtServerConnectionStatus.Text = SummaryInfo
            Else
                txtServerConnectionStatus.Text = "Download Failed. Please try again, or contact your system administrator."
            End If
            ' Recomputes rights against the new local contents, which usually switches the
            ' download button off and the upload button on.
            EnableValidCmdButtons()
            cmdCancelDownload.Visible = False

        End If

    End Sub

    Private Sub cmdCancelDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelDownload.Click
        Try
            ' CancelAsync only sets CancellationPending; the worker reacts after its download
            ' loop, which is why the status speaks of the next checkpoint.
            DownloadThread.CancelAsync()
            cmdCancelDownload.Visible = False
            txtServerConnectionStatus.Text = "Cancelling Download at Next Checkpoint.........."
        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, " cmdCancelDownload_Click: System was unable to complete the operation", "ERROR IN cmdCancelDownload_Click")

        Finally

        End Try

    End Sub

    Private Function Run360ProgramUpdate() As Boolean
        Try


        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, " Run360ProgramUpdate: System was unable to complete the operation", "ERROR IN Run360ProgramUpdate")

        Finally

        End Try

    End Function


    Private Sub btnSelfAssign_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnSelfAssign.Click

        ' Reconnects before opening the emergency dispatch form; if offline the click does
        ' nothing.
        ConnectedToServer = modStartup_ConnectToServerDatabase()

        If Not ConnectedToServer Then Exit Sub

        Dim newfrm As Form = New frmDispatchEmergency()
        newfrm.Show()
        ' The menu is hidden, not closed, so fullExit and DefInstance are unaffected.
        Me.Hide()

    End Sub

    Private Sub cmdChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePassword.Click
        Try

            Dim newfrm As Form = New frmPasswordManager()
            ' Cleared before Close so the login form stays open while the password manager is in
            ' use.
            fullExit = False
            Me.Close()
            newfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain.cmdUserManager_Click: System was unable to complete the operation", "ERROR IN frmMain.cmdUserManager_Click")

        Finally

        End Try

    End Sub

    Private Sub cmdRouteSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRouteSheet.Click
        Try

            ' Opens the route sheet alongside the menu.
            Dim rfrm As Form = New frmRouteSheet
            rfrm.Show()

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "cmdRouteSheet_Click: System was unable to complete the operation", "ERROR IN cmdRouteSheet_Click")

        Finally

        End Try


    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Dim helpAddress As String = "http://www.help-desk.example/?page_id=264"
        ' Process.Start with an address string opens it in the system's default handler.
        Process.Start(helpAddress)
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' For locators, when the local call type table has rows and the XSD fields table is
            ' not empty, an upload runs at once and the XSD fields rows are then deleted, so this
            ' happens once for each batch of those rows.
            If UserCategoryID = guUserCategory.Locator Then
                Dim nCount As Integer
                Dim sqlStr As String
                sqlStr = "Select count(*) from tbAdmin_CallType"
                nCount = cnn.SelectScalar(sqlStr, True, False)

                If nCount > 0 Then

                    Dim dt As DataTable
                    sqlStr = "Select * from tbAdmin_XSDFields "
                    dt = cnn.SelectTable(sqlStr, True, False)

                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                        ' Calls the upload handler directly, with its own error handling, before
                        ' the rows are removed.
                        cmdUpload_Click(Me, New System.EventArgs)
                        sqlStr = "Delete from tbAdmin_XSDFields"
                        cnn.ExecuteNonQuery(sqlStr)
                    End If
                End If

            End If

            Dim updater As New AutoUpdate
            ' Compares the running product version with the available one.
            If updater.NewVersionAvailable(System.Windows.Forms.Application.ProductVersion) Then

                ' Locators upload first so local work reaches the server before the update starts
                ' and the application exits.
                If UserCategoryID = guUserCategory.Locator Then
                    MsgBox("Urgent! This Program requires an update.  We will now perform an upload and do the update.", MsgBoxStyle.Exclamation)
                    cmdUpload_Click(Me, New System.EventArgs)
                    updater.UpdateMe(System.Windows.Forms.Application.StartupPath, System.Windows.Forms.Application.ProductVersion, True)
                    Application.Exit()
                Else
                    MsgBox("Urgent! This Program requires an update.  We will now perform the update.", MsgBoxStyle.Exclamation)
                    ' Other categories update and exit without uploading.
                    updater.UpdateMe(System.Windows.Forms.Application.StartupPath, System.Windows.Forms.Application.ProductVersion, True)
                    Application.Exit()
                End If

            End If

        Catch s As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(s, "frmMain_Shown: System was unable to complete the operation", "ERROR IN frmMain_Shown")
        Finally


        End Try

    End Sub

    Private Sub btnTimeLogger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeLogger.Click
        ' Opens a new time logger form each click.
        Dim newFrm As New frmTimeLogger
        newFrm.Show()
    End Sub

    Private Sub btnUploadTimeLogger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUploadTimeLogger.Click
        ' Uses the ConnectedToServer value from the last check without reconnecting.
        If Not ConnectedToServer Then
            MsgBox("Cannot Connect to Server, please connect to the Internet and restart UtiLocate 2", MsgBoxStyle.Exclamation)
        Else
            If Not Databases.DownloadTimeLogDB() Then
                MsgBox("Timelogs failed to upload due to a connection issue. Check your internet connection and try again")
            Else
                MsgBox("Done upload of Time Logger")
            End If
        End If


    End Sub

    Private Sub btnGoodNight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodNight.Click

        ' Opens the reports alongside the menu.
        Dim newFrm As Form = New frmGoodNightReports()


        newFrm.Show()

    End Sub

    Private Sub cmdHolidayTracker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHolidayTracker.Click

        Dim newFrm As Form = New frmHolidayTracker()

        ' ShowDialog waits until the tracker closes, so the reminder runs again and the button
        ' colour matches the holidays just entered.
        newFrm.ShowDialog()
        RemindUserOfMissingHolidays()

    End Sub
End Class
