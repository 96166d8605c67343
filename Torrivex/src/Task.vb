''' <summary>
''' Holds one scheduled task for a locate assignment, built from a database row, and writes it to
''' the server Tasks table through modGV.cnnServerConnection. Save inserts while TaskID is 0 and
''' keeps the returned key, so later saves update the same row. AssignLocatortoMe and UnassignMe
''' change which locator owns the assignment in tbCompletions_Assignments and tbCompletions_Primary.
''' The IDataObject members make the task itself the drag-and-drop payload under the single format
''' name "Task".
''' </summary>
Public Class Task
    Implements IDataObject

#Region "Member Data Structures"
    Private _StartDate As Date
    Private _EndDate As Date
    Private _RequestNumber As Long = 0
    Private _AssignmentID As Long = 0
    Private _PrimaryID As Long = 0
    Private _Comments As String = String.Empty
    Private _SubDivision As String = String.Empty
    Private _ExcavatorName As String = String.Empty
    'Database ID for SQL Database
    Private _TaskID As Long = 0
    'Utility Properties
    Private _MouseisDown As Boolean = False
    ''' <summary>
    ''' Until replaced, Save and the assignment methods write this locator's ID.
    ''' </summary>
    Private _myLocator As New Locator(0)
    Private _isDone As Boolean = False
    ''' <summary>
    ''' While this is Simple, Save returns True without writing anything.
    ''' </summary>
    Private _TaskType As TaskType = TaskType.Planned
    Private _TimeSetManually As Boolean = False
#End Region
#Region "Events"
    Public Event ChangedIsDone()
    Public Event TimeManuallyChanged()
#End Region
#Region "Enumerations"
    Public Enum TaskType
        Simple
        Planned
    End Enum
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Builds a task from a Tasks row, including its TaskID, so a later Save updates that row. A
    ''' DBNull value or a missing column stops the copy and is displayed, leaving the remaining
    ''' fields at their defaults.
    ''' </summary>
    Public Sub New(ByVal TaskDataRow As DataRow, ByVal MyDate As Date)

        Try
            _TaskID = CLng(TaskDataRow("TaskID"))
            SubDivision = CStr(TaskDataRow("LocateSubDivision"))
            _StartDate = CDate(TaskDataRow("StartDate"))
            _EndDate = CDate(TaskDataRow("EndDate"))
            Me.Comments = CStr(TaskDataRow("Comments"))
            Me.RequestNumber = CLng(TaskDataRow("RequestNumber"))
            Me.AssignmentID = CLng(TaskDataRow("AssignmentID"))
            Me.PrimaryID = CLng(TaskDataRow("PrimaryID"))
            ' Save writes Locator.ID back to this UserID column.
            Me.Locator = New Locator(CLng(TaskDataRow("UserID")))
            Me.ExcavatorName = CStr(TaskDataRow("ExcavatorName"))
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Builds an unsaved task from a locate row. No TaskID or dates are read, so TaskID stays 0 and
    ''' the first Save inserts a new Tasks row. Conversion errors are displayed as in the other
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal LocateRow As DataRow)

        Try
            Me.RequestNumber = CLng(LocateRow("RequestNumber"))
            Me.AssignmentID = CLng(LocateRow("AssignmentID"))
            Me.PrimaryID = CLng(LocateRow("PrimaryID"))
            Me.ExcavatorName = CStr(LocateRow("ExcavatorName"))
            Me.SubDivision = CStr(LocateRow("LocateSubDivision"))
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Sub
#End Region
#Region "Properties"
    Private _ServiceItem As ServiceItem = Nothing
    Public ReadOnly Property ServiceITem() As ServiceItem
        Get
            Return _ServiceItem
        End Get
    End Property
    Public ReadOnly Property TimeSetManually() As Boolean
        Get
            Return _TimeSetManually
        End Get
    End Property
    Public BillingCategory As Integer = 0
    Public Property Locator() As Locator
        Get
            Return _myLocator
        End Get
        Set(ByVal Value As Locator)
            _myLocator = Value
        End Set
    End Property
    Public Property SubDivision() As String
        Get
            Return _SubDivision
        End Get
        Set(ByVal Value As String)
            _SubDivision = Value
        End Set
    End Property
    Public Property ExcavatorName() As String
        Get
            Return _ExcavatorName
        End Get
        Set(ByVal Value As String)
            _ExcavatorName = Value
        End Set
    End Property
    ''' <summary>
    ''' Computed from the current dates: 09:00 to 10:30 gives 1:30. The result is negative if
    ''' EndDate precedes StartDate.
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan
        Get
            Return Me.EndDate - Me.StartDate
        End Get
    End Property
    Public ReadOnly Property StartDate() As Date
        Get
            Return _StartDate
        End Get
    End Property
    Public ReadOnly Property EndDate() As Date
        Get
            Return _EndDate
        End Get
    End Property
    Public Property RequestNumber() As Long
        Get
            Return _RequestNumber
        End Get
        Set(ByVal Value As Long)
            _RequestNumber = Value
        End Set
    End Property
    Public Property PrimaryID() As Long
        Get
            Return _PrimaryID
        End Get
        Set(ByVal Value As Long)
            _PrimaryID = Value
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
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property
    Public ReadOnly Property TaskID() As Long
        Get
            Return _TaskID
        End Get
    End Property
    ''' <summary>
    ''' The setter raises ChangedIsDone on every assignment, even when the value does not change.
    ''' </summary>
    Public Property isDone() As Boolean
        Get
            Return _isDone
        End Get
        Set(ByVal Value As Boolean)
            _isDone = Value
            RaiseEvent ChangedIsDone()
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Changes only the in-memory time; Save must be called to write it to Tasks.
    ''' </summary>
    Public Sub SetStartDateTime(ByVal NewDate As Date)
        _StartDate = NewDate
    End Sub
    Public Sub SetEndDateTime(ByVal NewDate As Date)
        _EndDate = NewDate
    End Sub
    ''' <summary>
    ''' Prepares text for a quoted SQL literal by doubling backslashes and single quotes, so it's
    ''' becomes it''s and a\b becomes a\\b. Null or empty input is returned unchanged, and a Nothing
    ''' joins into the query as an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return Value
        Return Value.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Returns True when the row was written, or when the task is Simple, and False on any failure.
    ''' The user sees the error only when the debug mode is reportError.
    ''' </summary>
    Public Function Save() As Boolean
        Try
            If _TaskType = TaskType.Simple Then Return True
            Dim mysql As String
            If TaskID = 0 Then
                'New One, Insert
                mysql = "Insert into Tasks (TaskID,StartDate,EndDate,ExcavatorName,LocateSubDivision,RequestNumber,AssignmentID,PrimaryID,Comments,UserID) values (null,'" & modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & "','" & modGV.cnnServerConnection.ConvertDateAndTime(EndDate) & "','" & EscapeSqlText(ExcavatorName) & "','" & EscapeSqlText(SubDivision) & "'," & RequestNumber & "," & AssignmentID & "," & PrimaryID & ",'" & EscapeSqlText(Comments) & "'," & Me.Locator.ID & ")"
                ' TaskID is sent as null so the database assigns it. Storing the new key here
                ' turns the next Save into an update.
                _TaskID = modGV.cnnServerConnection.InsertWithNewKey(mysql)
            Else
                'Update
                mysql = "update Tasks set StartDate ='" & modGV.cnnServerConnection.ConvertDateAndTime(StartDate) & "',EndDate='" & modGV.cnnServerConnection.ConvertDateAndTime(EndDate) & "', LocateSubDivision='" & EscapeSqlText(SubDivision) & "', ExcavatorName='" & EscapeSqlText(ExcavatorName) & "',RequestNumber='" & RequestNumber & "',AssignmentID=" & AssignmentID & ",PrimaryID=" & PrimaryID & ",Comments='" & EscapeSqlText(Comments) & "',UserID=" & Me.Locator.ID & " where TaskID=" & TaskID
                ' A False result is turned into an exception so that it ends in the same Return
                ' False path.
                If Not modGV.cnnServerConnection.ExecuteNonQuery(mysql) Then
                    Throw New Exception
                End If
            End If
            Return True
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError Then
                'Then we want a friendly error to the User
                VelviDex.CodeConstructionTools.ReportError(ex, "Task.Save: System was unable to complete the operation", "ERROR IN Task.Save")
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads CurrentLocatorID for the assignment. Only if it differs from Locator.ID does it update
    ''' both completion tables and write an autolog entry. True means a change was made; False means
    ''' either nothing needed changing or an error occurred. If the second update fails, the first
    ''' stays applied.
    ''' </summary>
    Public Function AssignLocatortoMe() As Boolean
        Try
            'We first need to check if the locator has changed.  If so, then cool....
            Dim curLocator As Integer = modGV.cnnServerConnection.SelectScalar("Select CurrentLocatorID from tbCompletions_Assignments where AssignmentID=" & Me.AssignmentID, True, False)
            If curLocator <> Me.Locator.ID Then
                If Not modGV.cnnServerConnection.ExecuteNonQuery("update tbCompletions_Assignments set CurrentLocatorID=" & Me.Locator.ID & " where AssignmentID=" & AssignmentID) Then
                    Throw New Exception
                End If
                If Not modGV.cnnServerConnection.ExecuteNonQuery("update tbCompletions_Primary set UserID=" & Me.Locator.ID & " where PrimaryID=" & PrimaryID) Then
                    Throw New Exception
                End If
                'Need to Autolog of change....
                CreateNewAutolog(CInt(Me.AssignmentID), modGV.UserID, LogDescription.AssignedBy, "Assigned by " & modGV.UserName & " to " & Me.Locator.Name, Now, False)
                Return True
            End If
            Return False
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError Then
                'Then we want a friendly error to the User
                VelviDex.CodeConstructionTools.ReportError(ex, "Task.AssignLocatortoMe: System was unable to complete the operation", "ERROR IN Task.AssignLocatortoMe")
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets CurrentLocatorID and UserID to 0 for this task's assignment and primary records. A
    ''' failure reaches the user only in reportError debug mode, and the caller is never told.
    ''' </summary>
    Public Sub UnassignMe()
        Try
            If Not modGV.cnnServerConnection.ExecuteNonQuery("update tbCompletions_Assignments set CurrentLocatorID=0 where AssignmentID=" & AssignmentID) Then
                Throw New Exception
            End If
            If Not modGV.cnnServerConnection.ExecuteNonQuery("update tbCompletions_Primary set UserID=0 where PrimaryID=" & PrimaryID) Then
                Throw New Exception
            End If
            Exit Sub
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode = VelviDex.CodeConstructionTools.DebugModeTypes.reportError Then
                'Then we want a friendly error to the User
                VelviDex.CodeConstructionTools.ReportError(ex, "Task.UnassignMe: System was unable to complete the operation", "ERROR IN Task.UnassignMe")
            End If
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' True when any Tasks row shares this PrimaryID; limit 0,1 fetches at most one TaskID. The
    ''' query does not exclude this task, so once saved it counts itself.
    ''' </summary>
    Public Function IsOtherTasks() As Boolean
        Dim isOther As Integer = modGV.cnnServerConnection.SelectScalar("Select TaskID from Tasks where PrimaryID=" & Me.PrimaryID & " limit 0,1", True, False)
        If isOther > 0 Then Return True
        Return False
    End Function
    Public Sub Delete()
        modGV.cnnServerConnection.ExecuteNonQuery("Delete from Tasks where TaskID=" & Me.TaskID)
    End Sub
    Public Function alreadyAssignedToday(ByVal LocatorID As Integer, ByVal mydate As Date) As Boolean
        ' The LIKE '%date%' match treats StartDate as text, so it finds a task starting on
        ' mydate's day at any time, for this primary and this locator.
        Dim found As Integer = modGV.cnnServerConnection.SelectScalar("Select TaskID from Tasks where PrimaryID=" & PrimaryID & " and UserID=" & LocatorID & " and StartDate like '%" & modGV.cnnServerConnection.ConvertDateOnly(mydate) & "%' limit 0,1", True, False)
        If found > 0 Then Return True
        Return False
    End Function
#End Region

#Region "IDataObject methods"

    ''' <summary>
    ''' Every GetData overload returns this Task whatever format is asked for, so a drop target
    ''' receives the object itself.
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
    ''' Only the format name "Task" is reported as present.
    ''' </summary>
    Public Function GetDataPresent(ByVal format As String) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent
        If format = "Task" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetDataPresent(ByVal format As String, ByVal autoConvert As Boolean) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent

    End Function

    Public Function GetDataPresent(ByVal format As System.Type) As Boolean Implements System.Windows.Forms.IDataObject.GetDataPresent

    End Function

    ' Mono's drag start lists the formats, so this must not be Nothing.
    Public Function GetFormats() As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return New String() {"Task"}
    End Function

    ''' <summary>
    ''' Delegates so that both overloads report the same single format.
    ''' </summary>
    Public Function GetFormats(ByVal autoConvert As Boolean) As String() Implements System.Windows.Forms.IDataObject.GetFormats
        Return GetFormats()
    End Function

    Public Sub SetData(ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub

    Public Sub SetData(ByVal format As String, ByVal autoConvert As Boolean, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub

    Public Sub SetData(ByVal format As String, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub

    Public Sub SetData(ByVal format As System.Type, ByVal data As Object) Implements System.Windows.Forms.IDataObject.SetData

    End Sub

#End Region

End Class
