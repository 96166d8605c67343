''' <summary>
''' Lays out one day as 96 fifteen-minute blocks, keeping an array in which each slot holds either a
''' placeholder EmptyLog or the TimeLog covering that block, and mirrors it as controls in the day's
''' FlowLayoutPanel. A TimeLog spanning several blocks fills several slots but is one control,
''' placed where the empty control of its first block stood. DrawTimeLogs resets everything to
''' empties through Init, then loads the user's stored logs for the date and places each with
''' AddTimeLog. The grow and shrink calls change dates, slots and control order together, and
''' deleting any placed log triggers a full redraw.
''' </summary>
Public Class TimeManager
    ''' <summary>
    ''' Indices 1 to 96 map to blocks, block 1 starting at midnight and block 96 at 23:45; Init
    ''' fills only those.
    ''' </summary>
    Private TimeLogs(97) As ITimeLog
    Public MyDay As Day
    Private MyTimeContainer As FlowLayoutPanel

    Public Sub New(ByVal Day As Day)
        Try
            Me.MyDay = Day
            MyTimeContainer = Day.TimeContainer
            Init()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Public Sub Init()
        Try

            ' Rebuilding every slot drops any TimeLog references, so after Init the array
            ' describes a fully empty day.
            For i As Integer = 1 To 96
                Dim el As New EmptyLog(MyDay, BlockToTime(i), Me)

                TimeLogs(i) = el
            Next

            ' Existing controls are disposed back to front, so each removal does not shift the
            ' indices still to be visited.
            For c As Integer = MyTimeContainer.Controls.Count - 1 To 0 Step -1
                MyTimeContainer.Controls(c).Dispose()
            Next
            MyTimeContainer.Controls.Clear()

            MyTimeContainer.SuspendLayout()

            For Each t As ITimeLog In TimeLogs           'Add all timelogs
                MyTimeContainer.Controls.Add(t)
            Next
            MyTimeContainer.ResumeLayout()
            ' Scrolls to 15:00, which is block 61 (900 minutes / 15 + 1).
            Dim block As Integer = TimeToBlock(New Date(MyDay.MyDate.Year, MyDay.MyDate.Month, MyDay.MyDate.Day, 15, 0, 0))
            MyTimeContainer.ScrollControlIntoView(TimeLogs(block))
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places a TimeLog into its blocks with the end exclusive: 9:00 to 10:00 gives StartBlock 37
    ''' and EndBlock 40, four slots. Returns False with no change when the start block is taken, and
    ''' also False after an exception.
    ''' </summary>
    Public Function AddTimeLog(ByVal TimeLOg As TimeLog) As Boolean

        Try
            Dim StartBlock As Integer = TimeToBlock(TimeLOg.StartDate)
            Dim EndBlock As Integer = TimeToBlock(TimeLOg.EndDate) - 1


            If Not TimeLogs(StartBlock).isEmpty Then
                Return False
            End If
            ' Captured before any removal so the new control can take the position of the empty
            ' control at its start block.
            Dim NextTimeLogIndex As Integer = MyTimeContainer.Controls.GetChildIndex(TimeLogs(StartBlock))
            For i = StartBlock To EndBlock
                If TimeLogs(i).isEmpty Then
                    'If the index of the timelog is free then overwrite it with it.
                    MyTimeContainer.Controls.Remove(TimeLogs(i))
                    TimeLogs(i) = Nothing
                    TimeLogs(i) = TimeLOg
                Else
                    ' A later occupied block cuts the log to end where that block begins; 9:00 to
                    ' 10:00 meeting a log at 9:30 (block 39) becomes 9:00 to 9:30.
                    TimeLOg.SetEndDate(BlockToTime(i))  'Shorten this timelog to the block before whats filled.
                    Exit For
                End If
            Next
            MyTimeContainer.Controls.Add(TimeLOg)
            ' Any deletion of this log redraws the whole day from the database.
            AddHandler TimeLOg.Deleted, AddressOf TimeLogDeleted
            MyTimeContainer.Controls.SetChildIndex(TimeLOg, NextTimeLogIndex)
            Return True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try

    End Function

    ''' <summary>
    ''' Moves the start earlier one block at a time: an empty block is taken and its control
    ''' removed, a neighbour longer than one block gives up its last 15 minutes, and a one-block
    ''' neighbour stops growth with False while keeping blocks already taken. A log starting at
    ''' 10:00 (block 41) grown by 2 checks blocks 40, then 39.
    ''' </summary>
    Function GrowFromAbove(ByVal TimeLog As TimeLog, ByVal NumberOfBlocks As Integer) As Boolean
        Try
            Dim StartBlock As Integer = TimeToBlock(TimeLog.StartDate)

            For i = StartBlock - 1 To StartBlock - NumberOfBlocks Step -1
                If TimeLogs(i).isEmpty Then
                    'Remove empty logs from layout and mark as EMPTY in array.
                    MyTimeContainer.Controls.Remove(TimeLogs(i))
                    TimeLog.SetStartDate(TimeLog.StartDate.AddMinutes(-15))
                    TimeLogs(i) = Nothing
                    TimeLogs(i) = TimeLog
                ElseIf TimeLogs(i).NumberofTimeBlocks > 1 Then
                    TimeLogs(i).SetEndDate(TimeLogs(i).EndDate.AddMinutes(-15))
                    TimeLog.SetStartDate(TimeLog.StartDate.AddMinutes(-15))
                    TimeLogs(i) = TimeLog
                Else
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Mirror of GrowFromAbove for the end. EndBlock is the last occupied block, so a log ending at
    ''' 10:00 has EndBlock 40 and starts checking block 41.
    ''' </summary>
    Function GrowFromBelow(ByVal TimeLog As TimeLog, ByVal NumberOfBlocks As Integer) As Boolean
        Try
            Dim EndBlock As Integer = TimeToBlock(TimeLog.EndDate.AddMinutes(-15))
            For i = EndBlock + 1 To EndBlock + NumberOfBlocks
                If TimeLogs(i).isEmpty Then
                    'Remove empty logs from layout and mark as EMPTY in array.
                    MyTimeContainer.Controls.Remove(TimeLogs(i))
                    TimeLogs(i) = Nothing
                    TimeLogs(i) = TimeLog
                    TimeLog.SetEndDate(TimeLog.EndDate.AddMinutes(15))
                ElseIf TimeLogs(i).NumberofTimeBlocks > 1 Then
                    TimeLogs(i).SetStartDate(TimeLogs(i).StartDate.AddMinutes(15))
                    TimeLog.SetEndDate(TimeLog.EndDate.AddMinutes(15))
                    TimeLogs(i) = TimeLog
                Else
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns the first NumberOfBlocks blocks to new EmptyLogs and moves the start 15 minutes
    ''' later for each one.
    ''' </summary>
    Sub ShrinkFromStart(ByVal TimeLog As TimeLog, ByVal NumberOfBlocks As Integer)
        Try
            Dim CurrentStartBlock As Integer = TimeToBlock(TimeLog.StartDate)
            Dim BlocksPassed As Integer = 0


            For i = CurrentStartBlock To CurrentStartBlock - 1 + NumberOfBlocks
                TimeLogs(i) = New EmptyLog(MyDay, BlockToTime(i), Me)
                TimeLog.SetStartDate(TimeLog.StartDate.AddMinutes(15))
                MyTimeContainer.Controls.Add(TimeLogs(i))
                ' Inserting each empty at the log's current index pushes the log down, so the
                ' empties stack above it in time order.
                Dim idx As Integer = MyTimeContainer.Controls.GetChildIndex(TimeLog)
                MyTimeContainer.Controls.SetChildIndex(TimeLogs(i), idx)

                BlocksPassed = BlocksPassed + 1
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Frees blocks from the end backwards, moving the end 15 minutes earlier for each.
    ''' </summary>
    Sub ShrinkFromEND(ByVal TimeLog As TimeLog, ByVal NumberOfBlocks As Integer)
        Try
            Dim CurrentEndBlock As Integer = TimeToBlock(TimeLog.EndDate.AddMinutes(-15))

            For i = CurrentEndBlock To CurrentEndBlock - NumberOfBlocks + 1 Step -1
                TimeLogs(i) = New EmptyLog(MyDay, BlockToTime(i), Me)
                MyTimeContainer.Controls.Add(TimeLogs(i))
                TimeLog.SetEndDate(TimeLog.EndDate.AddMinutes(-15))
                ' Each empty goes directly after the log, pushing the later blocks freed before it
                ' further down, so they end up in time order.
                Dim idx As Integer = MyTimeContainer.Controls.GetChildIndex(TimeLog) + 1
                MyTimeContainer.Controls.SetChildIndex(TimeLogs(i), idx)
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts 15-minute steps from MyDay.MyDate, plus one; CInt rounds to nearest, so a time
    ''' between boundaries snaps to the closest block. 15:00 on the day gives 900 / 15 + 1 = 61.
    ''' </summary>
    Private Function TimeToBlock(ByVal Time As Date) As Integer
        Try
            Return CInt((Time - MyDay.MyDate).TotalMinutes / 15 + 1)
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of TimeToBlock for blocks 1 to 96; block 37 gives 9:00. Any other block raises an
    ''' error that is displayed, after which the default Date is returned.
    ''' </summary>
    Public Function BlockToTime(ByVal Block As Integer) As Date
        Try
            If Block > 0 And Block < 97 Then

                Dim midnight As Date = New Date(MyDay.MyDate.Year, MyDay.MyDate.Month, MyDay.MyDate.Day, 0, 0, 0)
                Return midnight.AddMinutes((Block - 1) * 15)
            Else
                Throw New Exception("Invalid Block of TIme:" & Block)

            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Full redraw: resets the grid, then loads this user's logs whose StartDate begins with the
    ''' day's date text in start order, so a log whose start block an earlier one already holds is
    ''' dropped by AddTimeLog.
    ''' </summary>
    Public Sub DrawTimeLogs()
        Try

            Init()

            Dim dt As DataTable
            dt = Databases.LocalTimeDB.SelectTable("TimeLogs", " UserID=" & UserID & " and StartDate like '" & Databases.LocalTimeDB.ConvertDateOnly(Me.MyDay.MyDate) & "%' order by StartDate")

            For Each dr As DataRow In dt.Rows
                Dim tl As New TimeLog(dr, Me)
                AddTimeLog(tl)
                tl = Nothing
            Next

            MyTimeContainer.Visible = True

            MyTimeContainer.SuspendLayout()
            ' Re-adds the array's entries in block order after loading.
            For Each t As ITimeLog In TimeLogs           'Add all timelogs
                MyTimeContainer.Controls.Add(t)
            Next
            MyTimeContainer.ResumeLayout()


            Dim block As Integer = TimeToBlock(New Date(MyDay.MyDate.Year, MyDay.MyDate.Month, MyDay.MyDate.Day, 15, 0, 0))
            MyTimeContainer.ScrollControlIntoView(TimeLogs(block))
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handler attached to each log in AddTimeLog.
    ''' </summary>
    Private Sub TimeLogDeleted()
        DrawTimeLogs()
    End Sub
End Class
