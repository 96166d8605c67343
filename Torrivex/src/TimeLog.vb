''' <summary>
''' A Windows Forms control that shows one time-log block on a day schedule, built either from a
''' stored TimeLogs row or from a Task, with labels for address, title, times and request/primary
''' numbers and a list of service items. Its height tracks its duration at one pixel per minute,
''' with a 60-pixel floor. Dragging the top edge of the start label or the bottom edge of the end
''' label turns mouse offsets into 15-minute steps, which the shared TimeManager uses to grow or
''' shrink the block. Dragging anywhere else starts a drag-and-drop in which the control is its own
''' data object under the format "TimeLog". Comment edits, service edits and accepted reschedules
''' each end in Save, and isOnServer decides how Delete removes the stored row.
''' </summary>
Public Class TimeLog
    Implements ITimeLog
    Implements IDataObject
    ''' <summary>
    ''' Reschedule sends every grow and shrink through this manager, so a constructor or the
    ''' TimeManager property must set it first.
    ''' </summary>
    Private MyTimeManager As TimeManager

    ''' <summary>
    ''' The schedule day, copied from the manager at construction; Reschedule refuses growth that
    ''' would carry the start or end onto another date.
    ''' </summary>
    Dim _MyDate As Date
    Dim _StartDate As Date
    Dim _EndDate As Date
    Dim _RequestNumber As Long
    Dim _AssignmentID As Long
    Dim _PrimaryID As Long
    Dim _Comments As String = String.Empty

    Dim _Address As String
    Dim _Title As String
    ''' <summary>
    ''' Zero means the block has no stored row yet; Save then inserts one and keeps the returned
    ''' key, so later saves update that row.
    ''' </summary>
    Dim _LocalID As Long = 0
#Region "INSTANTIATING OBJECT"
    ''' <summary>
    ''' InitializeComponent must run before the property setters below because they write to the
    ''' labels.
    ''' </summary>
    Public Sub New(ByVal TimeLogDataRow As DataRow, ByVal TimeManager As TimeManager)
        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _LocalID = TimeLogDataRow("LocalID")
            ' LocalID is already set above because LoadServiceItemsfromDB filters on it.
            Address = TimeLogDataRow("Address")
            Title = TimeLogDataRow("Title")
            ' Start is set before end, and each setter resizes; between the two calls the end is
            ' still the default date, so Duration is negative and the height briefly sits at its
            ' 60 floor until SetEndDate fixes it.
            SetStartDate(TimeLogDataRow("StartDate"))
            SetEndDate(TimeLogDataRow("EndDate"))
            ' Concatenating with "" turns a DBNull comment into an empty string rather than
            ' failing the assignment.
            Comments = "" & TimeLogDataRow("Comments")
            ' RequestNumber must precede PrimaryID, whose setter writes both to the label; for
            ' example 1234 and 5 show as "1234 - 5".
            RequestNumber = TimeLogDataRow("RequestNumber")
            _MyDate = TimeManager.MyDay.MyDate
            MyTimeManager = TimeManager
            AssignmentID = TimeLogDataRow("AssignmentID")
            PrimaryID = TimeLogDataRow("PrimaryID")
            ' The DB load fills the ServiceItems list, and LoadServiceItems then copies that list
            ' into lstServices.
            LoadServiceItemsfromDB()
            LoadServiceItems()
            ' A stored isFieldCreated of 0 marks the row as one that came from the server, which
            ' makes Delete go through DeleteWithTomb.
            If TimeLogDataRow("isFieldCreated") = 0 Then
                isOnServer = True
            Else
                isOnServer = False
            End If

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Here LocalID stays 0, so the service lookup finds rows for key 0 and isOnServer is False
    ''' until the block is stored.
    ''' </summary>
    Public Sub New(ByVal Task As Task, ByVal thisTimeManager As TimeManager)
        InitializeComponent()
        Try
            Address = Task.SubDivision
            SetStartDate(Task.StartDate)
            SetEndDate(Task.EndDate)
            RequestNumber = Task.RequestNumber
            AssignmentID = Task.AssignmentID
            PrimaryID = Task.PrimaryID
            _MyDate = thisTimeManager.MyDay.MyDate
            MyTimeManager = thisTimeManager
            Title = Task.ExcavatorName

            LoadServiceItemsfromDB()
            LoadServiceItems()
            isOnServer = False

            ' With no service item on the task, the user picks services at once and Save inserts
            ' the new row; otherwise the services are locked and nothing is saved here.
            If IsNothing(Task.ServiceITem) Then
                Dim ServiceItemForm As New ServiceItems
                ServiceItemForm.CurrentBillingCategory = Task.BillingCategory
                ' Assigning through the property also refreshes lstServices.
                Me.ServiceItems = ServiceItemForm.ShowDialog(Me.ServiceItems)
                Save()
            Else
                ServicesEditable = False
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub
#End Region

#Region "SERVICE ITEMS"

#Region "LOAD SERVICE ITEMS"
    ''' <summary>
    ''' Rebuilds lstServices from the ServiceItems list; the setter and both constructors call it so
    ''' the list box matches the list.
    ''' </summary>
    Private Sub LoadServiceItems()
        Try
            lstServices.Items.Clear()
            For Each thisserviceItem As ServiceItem In Me.ServiceItems
                lstServices.Items.Add(thisserviceItem)
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
#End Region

    Private Sub LoadServiceItemsfromDB()
        Try


            ' Each service row stores one ServiceItemID for this LocalID; the string form of the
            ' ID keys the Collection so Contains can test membership.
            Dim ServicesDT As DataTable = LocalTimeDB.SelectTable("TimeLog_ServiceItems", "LocalID=" & LocalID)
            Dim ServicesColl As New Collection
            For Each thisdatarow As DataRow In ServicesDT.Rows
                ' A repeated ID makes Collection.Add throw, and the catch ends the whole load
                ' before any item is added.
                ServicesColl.Add(thisdatarow("ServiceItemID"), CStr(thisdatarow("ServiceItemID")))
            Next


            ' Objects come from the master list in frmTimeLogger, so IDs missing there are dropped
            ' and the order follows the master list.
            For Each thisServiceItem As ServiceItem In frmTimeLogger.ServiceItems
                If ServicesColl.Contains(CStr(thisServiceItem.ID)) Then
                    ' Loading an item with ID 47 turns off ServicesEditable, so clicking the list
                    ' no longer opens the service editor.
                    If thisServiceItem.ID = 47 Then
                        ServicesEditable = False
                    End If
                    Me.ServiceItems.Add(thisServiceItem)
                End If
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
#End Region

    Public WriteOnly Property TimeManager() As TimeManager
        Set(ByVal value As TimeManager)
            MyTimeManager = value
        End Set
    End Property

    Private _ServiceItems As New List(Of ServiceItem)
    ''' <summary>
    ''' Private; the setter reloads the list box, so replace the whole list through it rather than
    ''' editing _ServiceItems in place.
    ''' </summary>
    Private Property ServiceItems() As List(Of ServiceItem)
        Get
            Return _ServiceItems
        End Get
        Set(ByVal value As List(Of ServiceItem))
            _ServiceItems = value
            LoadServiceItems()
        End Set
    End Property

    Public ReadOnly Property LocalID() As Long
        Get
            Return _LocalID
        End Get
    End Property
    ''' <summary>
    ''' Minutes divided by 15, then converted to Integer; 90 minutes gives 6, and 50 minutes gives
    ''' 3.33, which converts to 3.
    ''' </summary>
    Public ReadOnly Property NumberofTimeBlocks() As Integer Implements ITimeLog.NumberofTimeBlocks
        Get
            Return Me.Duration.TotalMinutes / 15
        End Get
    End Property

    ''' <summary>
    ''' A TimeLog is a real booking, so it reports itself as not empty.
    ''' </summary>
    Public ReadOnly Property isEmpty() As Boolean Implements ITimeLog.isEmpty
        Get
            Return False
        End Get
    End Property

    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal value As String)
            _Address = value
            lblAddress.Text = value
        End Set

    End Property

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
            lblTitle.Text = _Title
        End Set
    End Property

    ''' <summary>
    ''' Goes negative when the end is before the start, and ResizeMe treats that as the 60-pixel
    ''' minimum.
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan
        Get
            Return EndDate - StartDate
        End Get
    End Property

    Public ReadOnly Property StartDate() As Date Implements ITimeLog.StartDate
        Get
            Return _StartDate
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date Implements ITimeLog.EndDate
        Get
            Return _EndDate
        End Get
    End Property

    ''' <summary>
    ''' Resizing happens before the label update, so the height reflects the new end even if
    ''' formatting fails.
    ''' </summary>
    Public Sub SetEndDate(ByVal NewDate As Date) Implements ITimeLog.SetEndDate
        _EndDate = NewDate
        ResizeMe()
        lblEndDate.Text = DisplayTime(EndDate)
    End Sub
    Public Sub SetStartDate(ByVal newdate As Date) Implements ITimeLog.SetStartDate


        _StartDate = newdate
        lblStartDate.Text = DisplayTime(StartDate)
        ResizeMe()

    End Sub

    Public Property RequestNumber() As Long
        Get
            Return _RequestNumber
        End Get
        Set(ByVal value As Long)
            _RequestNumber = value
        End Set
    End Property

    Public Property PrimaryID() As Long
        Get
            Return _PrimaryID
        End Get
        Set(ByVal value As Long)
            _PrimaryID = value
            lblRequestNumber.Text = RequestNumber & " - " & _PrimaryID
        End Set
    End Property
    Public Property AssignmentID() As Long
        Get
            Return _AssignmentID
        End Get
        Set(ByVal value As Long)
            _AssignmentID = value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a 12-hour time by hand: 13:05 gives "1:05 pm", 0:30 gives "12:30 am", and 12:00 stays
    ''' "12:00 pm" because hour 12 is not above 12 but is above 11.
    ''' </summary>
    Private Function DisplayTime(ByVal thisdate As Date) As String
        Try
            Dim thisstring As String
            If thisdate.Hour > 12 Then
                thisstring = thisdate.Hour - 12
            ElseIf thisdate.Hour = 0 Then
                thisstring = "12"
            Else
                thisstring = thisdate.Hour
            End If
            thisstring = thisstring & ":"
            If thisdate.Minute < 10 Then
                thisstring = thisstring & "0" & thisdate.Minute
            Else
                thisstring = thisstring & thisdate.Minute
            End If
            If thisdate.Hour > 11 Then
                thisstring = thisstring & " pm"
            Else
                thisstring = thisstring & " am"
            End If
            Return thisstring
        Catch ex As Exception
            U2Error.DisplayError(ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The Comments form gets this control to edit, and Save runs after it closes whatever the user
    ''' did.
    ''' </summary>
    Private Sub TimeLog_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, lblStartDate.DoubleClick, lblTitle.DoubleClick, lblEndDate.DoubleClick
        Dim formx = New Comments(Me)
        formx.ShowDialog()
        formx.Dispose()
        Save()
    End Sub

#Region "CHANGE TIMES"
    ''' <summary>
    ''' mMouseDown is set by a left press and cleared on MouseUp or after a drag; mEdge is set by
    ''' hovering in the label MouseMove handlers and picks resize over move.
    ''' </summary>
    Dim mMouseDown As Boolean = False
    Dim mDragging As Boolean = False
    Dim mEdge As EdgeEnum = EdgeEnum.None
    ''' <summary>
    ''' Height in pixels of the grab band at the top of the start label and the bottom of the end
    ''' label.
    ''' </summary>
    Private mWidth As Integer = 8
#Region "BOTTOM CONTROLS"
    Private Sub TimeLog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStartDate.MouseDown, lblTitle.MouseDown, lblEndDate.MouseDown, Me.MouseDown, lblAddress.MouseDown, lstServices.MouseDown

        If e.Button = MouseButtons.Left Then
            mMouseDown = True
        End If
    End Sub
    ''' <summary>
    ''' Leaving the control clears the edge so the next press does not resume a resize.
    ''' </summary>
    Private Sub TimeLog_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Dim c As Control = CType(sender, Control)
        mEdge = EdgeEnum.None
        c.Refresh()
    End Sub

    ''' <summary>
    ''' ChangeMins is positive for later and negative for earlier, and callers pass multiples of 15;
    ''' its absolute value divided by 15 is the number of blocks.
    ''' </summary>
    Public Sub Reschedule(ByVal Edge As EdgeEnum, ByVal ChangeMins As Integer)
        Try
            If Edge = EdgeEnum.Top Then
                If ChangeMins > 0 Then
                    'REsized to a later START time means the THIS start time is later
                    If Me.Duration.TotalMinutes > 15 Then
                        MyTimeManager.ShrinkFromStart(Me, Math.Abs(ChangeMins) / 15)
                    Else
                        Exit Sub
                    End If
                Else
                    'REsized to a earlier START time means the THIS start time is earlier
                    If Me.StartDate.AddMinutes(ChangeMins).Date >= _MyDate Then
                        If MyTimeManager.GrowFromAbove(Me, Math.Abs(ChangeMins) / 15) Then
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Edge = EdgeEnum.Bottom Then
                If ChangeMins > 0 Then
                    'REsized to a later END time means the THIS end time is later
                    If Me.EndDate.AddMinutes(ChangeMins).Date <= _MyDate Then
                        If MyTimeManager.GrowFromBelow(Me, Math.Abs(ChangeMins) / 15) Then

                        End If
                    Else
                        Exit Sub
                    End If

                Else
                    'REsized to an earlier END time means the THIS end time is earlier
                    If Me.Duration.TotalMinutes > 15 Then
                        MyTimeManager.ShrinkFromEND(Me, Math.Abs(ChangeMins) / 15)
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' Only reached when a step was applied; every refused case leaves by Exit Sub without
            ' saving.
            Save()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One pixel per minute with a 60 minimum: 30 minutes gives 60 pixels, 90 minutes gives 90.
    ''' </summary>
    Private Sub ResizeMe()
        Try

            If Me.Duration.TotalMinutes <= 60 Then
                Me.SetBounds(Me.Left, Me.Top, Me.Width, 60)
            Else
                Me.SetBounds(Me.Left, Me.Top, Me.Width, Me.Duration.TotalMinutes)
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub

    Private isShrinking As Boolean = False
    ''' <summary>
    ''' Offset already applied during a bottom drag while the height is at its floor; MouseUp resets
    ''' it.
    ''' </summary>
    Private Movedsofar As Integer = 0
    Private Sub TimeLog_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, lblStartDate.MouseUp, lblTitle.MouseUp, lblEndDate.MouseUp, lblAddress.MouseUp, lstServices.MouseUp

        mMouseDown = False
        isShrinking = False
        Movedsofar = 0

    End Sub

#Region "EVENTS"
    Public Event Deleted()

    ''' <summary>
    ''' Rows never sent to the server are deleted outright; server rows go through DeleteWithTomb.
    ''' </summary>
    Public Sub [Delete]()
        Try
            If Not isOnServer Then
                LocalTimeDB.Delete("TimeLogs", "LocalID=" & LocalID)
            Else
                LocalTimeDB.DeleteWithTomb("TimeLogs", "LocalID=" & LocalID)
            End If
            ' The event is raised before Dispose, so handlers can still read this instance.
            RaiseEvent Deleted()
            Me.Dispose()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
#End Region

    Dim mOutlineDrawn As Boolean = False
    Private Sub lblEndDate_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblEndDate.MouseMove
        Try
            Dim c As Control = CType(sender, Control)
            If mMouseDown And Not mEdge = EdgeEnum.None Then
                'dragging to resize
                Select Case mEdge
                    Case EdgeEnum.Bottom
                        Dim TempY As Integer = 0
                        ' Offsets near the label's top are shifted down by 15 so a small move
                        ' counts as none: e.Y 10 becomes -5 and is ignored, while e.Y -20 becomes
                        ' -35.
                        If e.Y < 16 Then
                            TempY = e.Y - 15
                        Else
                            TempY = e.Y
                        End If
                        If Math.Abs(TempY) > 15 Then
                            ' Mod keeps the dividend's sign, so this rounds toward zero: 40
                            ' becomes 30 and -35 becomes -30.
                            TempY = TempY - (TempY Mod 15)
                            ' At the 60-pixel floor a reschedule does not change the size, so the
                            ' offset keeps growing from the press point; only the part not yet
                            ' applied is sent, and Movedsofar records what has been.
                            If Me.Height = 60 Then
                                Reschedule(EdgeEnum.Bottom, TempY - Movedsofar)
                                Movedsofar = TempY
                            Else
                                Reschedule(EdgeEnum.Bottom, TempY)
                            End If
                        End If
                End Select
            Else
                'hovering to highlight
                Select Case True
                    ' The bottom 8 pixels of the end label arm a bottom-edge resize.
                    Case e.Y > (c.Height - (mWidth + 1))
                        c.Cursor = Cursors.HSplit
                        mEdge = EdgeEnum.Bottom
                    Case Else
                        c.Cursor = Cursors.Default
                        mEdge = EdgeEnum.None
                End Select
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub lblStartDate_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStartDate.MouseMove
        Try
            Dim c As Control = CType(sender, Control)
            If mMouseDown And Not mEdge = EdgeEnum.None Then
                Select Case mEdge
                    Case EdgeEnum.Top
                        Dim TempY As Integer = e.Y
                        If Math.Abs(TempY) > 15 Then
                            ' Same rounding toward zero as the bottom edge: e.Y -37 becomes -30,
                            ' moving the start 30 minutes earlier.
                            TempY = TempY - (TempY Mod 15)
                            Reschedule(EdgeEnum.Top, TempY)
                        End If

                End Select
            Else
                Select Case True
                    ' The top 8 pixels of the start label arm a top-edge resize.
                    Case e.Y <= mWidth
                        c.Cursor = Cursors.HSplit
                        mEdge = EdgeEnum.Top
                    Case Else
                        c.Cursor = Cursors.Default
                        mEdge = EdgeEnum.None
                End Select
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
#End Region
#End Region

#Region "EDITING SERVICES"
    ''' <summary>
    ''' Cleared when the Task already carried a service item or when item 47 was loaded; it gates
    ''' the click editor.
    ''' </summary>
    Private ServicesEditable As Boolean = True
    Private Sub lstServices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstServices.Click
        Try
            If ServicesEditable Then
                Dim thisServices As New ServiceItems
                Me.ServiceItems = thisServices.ShowDialog(Me.ServiceItems)
                Save()
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
#End Region

#Region "SAVING"
    ''' <summary>
    ''' True only for rows loaded with isFieldCreated 0; it picks the delete path.
    ''' </summary>
    Dim isOnServer As Boolean = False
    Public Sub Save()
        Try
            Dim query As String
            ' New rows are inserted with isFieldCreated=1; single quotes in text fields are
            ' doubled to keep the SQL literals intact.
            If _LocalID = 0 Then
                'if it is new assignment, insert new assignment
                query = "Insert into TimeLogs (LocalID,StartDate,EndDate,Address,Title,RequestNumber,Comments,UserID,AssignmentID,PrimaryID, isFieldCreated) values " &
                    "(null,'" & LocalTimeDB.ConvertDateAndTime(StartDate) & "','" & LocalTimeDB.ConvertDateAndTime(EndDate) & "','" & _
                    Replace(Address, "'", "''") & "','" & Replace(Title, "'", "''") & "'," & RequestNumber & ",'" & Replace(Comments, "'", "''") & "'," & _
                    UserID & "," & AssignmentID & "," & PrimaryID & ",1)"
                _LocalID = LocalTimeDB.InsertWithNewKey(query)

            Else
                ' An update also sets isFieldChanged=1 on the row.
                query = "update TimeLogs set StartDate ='" & LocalTimeDB.ConvertDateAndTime(StartDate) & "',EndDate='" & LocalTimeDB.ConvertDateAndTime(EndDate) & "', " &
                    "Address='" & Replace(Address, "'", "''") & "', Title='" & Replace(Title, "'", "''") & "',RequestNumber='" & RequestNumber &
                    "',Comments='" & Replace(Comments, "'", "''") &
                    "',UserID=" & UserID & ",AssignmentID=" & _AssignmentID & ",PrimaryID=" & _PrimaryID & ",isFieldChanged=1 where LocalID=" & _LocalID
                LocalTimeDB.ExecuteNonQuery(query)
            End If

            'removed all fields
            LocalTimeDB.Delete("TimeLog_ServiceItems", "LocalID=" & LocalID)
            ' With a PrimaryID, all its detail flags are reset to 0, and the loop then sets 1 for
            ' each service ID used as PrimaryDetailsFieldID.
            If PrimaryID <> 0 Then
                cnn.ExecuteNonQuery("update tbCompletions_PrimaryDetails set FieldValue=0 where PrimaryID=" & PrimaryID)
            End If
            ' The service links are deleted and rewritten in full each time, after the insert
            ' above has supplied a real LocalID.
            For Each thisservice As ServiceItem In Me.ServiceItems
                LocalTimeDB.ExecuteNonQuery("Insert into TimeLog_ServiceItems (LocalID,ServiceItemID) values (" & LocalID & "," & thisservice.ID & ")")
                'post save
                If PrimaryID <> 0 Then
                    cnn.ExecuteNonQuery("update tbCompletions_PrimaryDetails set FieldValue=1 where PrimaryID=" & PrimaryID & " and PrimaryDetailsFieldID=" & thisservice.ID)
                End If
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub


#Region "RESIZE COMMAND"
    ''' <summary>
    ''' TimeLogit takes the next value, 5; only None, Top and Bottom are used in this class.
    ''' </summary>
    Public Enum EdgeEnum As Integer
        None = 0
        Right = 1
        Left = 2
        Top = 3
        Bottom = 4
        TopLeft
    End Enum
#End Region

#Region "IDATAOBJECT"

    ''' <summary>
    ''' Every GetData overload ignores the format and returns the control, so the drop target
    ''' receives the TimeLog.
    ''' </summary>
    Public Function GetData(ByVal format As String) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function
    Public Function GetData(ByVal format As String, ByVal autoConvert As Boolean) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function
    Public Function GetData(ByVal format As System.Type) As Object Implements System.Windows.Forms.IDataObject.GetData
        Return Me
    End Function
    ''' <summary>
    ''' Only the exact string "TimeLog" is reported as present.
    ''' </summary>
    Public Function GetDataPresent(ByVal format As String) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
        If format = "TimeLog" Then
            Return True
        Else
            Return False
        End If

    End Function
    Public Function GetDataPresent(ByVal format As String, ByVal autoConvert As Boolean) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
        If format = "TimeLog" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Has no Return, so it gives False, the Boolean default, for any type.
    ''' </summary>
    Public Function GetDataPresent(ByVal format As System.Type) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent


    End Function
    ' Mono's drag start lists the formats, so this must not be Nothing.
    Public Function GetFormats() As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return New String() {"TimeLog"}
    End Function
    ''' <summary>
    ''' Both overloads give the same single "TimeLog" format.
    ''' </summary>
    Public Function GetFormats(ByVal autoConvert As Boolean) As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return GetFormats()
    End Function
    ''' <summary>
    ''' Every SetData overload does nothing, so the carried data is always this control.
    ''' </summary>
    Public Sub SetData(ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub
    Public Sub SetData(ByVal format As String, ByVal autoConvert As Boolean, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub
    Public Sub SetData(ByVal format As String, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub
    Public Sub SetData(ByVal format As System.Type, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub

    ''' <summary>
    ''' The start and end labels are not handled here, so dragging on them resizes instead of
    ''' moving; DoDragDrop blocks until the drop ends, and only then are the flags cleared.
    ''' </summary>
    Private Sub TimeLog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, lblAddress.MouseMove, lstServices.MouseMove, lblTitle.MouseMove
        ' Mono still sends moves here during the drag, which must not start a second one.
        If mMouseDown = True AndAlso Not mDragging Then
            mDragging = True
            Me.DoDragDrop(Me, DragDropEffects.Move)
            mDragging = False
            mMouseDown = False
        End If
    End Sub

    ''' <summary>
    ''' mMouseDown stays True for the whole DoDragDrop call, so the drag is cancelled only if a
    ''' MouseUp clears it first.
    ''' </summary>
    Private Sub TimeLog_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Me.QueryContinueDrag
        If mMouseDown = True Then

        Else
            e.Action = DragAction.Cancel
        End If
    End Sub
#End Region

#End Region


End Class
