''' <summary>
''' Members shared by time log entries: emptiness, block count, settable start and end dates, and a
''' previous/next direction enum.
''' </summary>
Public Interface ITimeLog
    ReadOnly Property isEmpty As Boolean
    ReadOnly Property NumberofTimeBlocks As Integer
    ReadOnly Property StartDate As Date
    ReadOnly Property EndDate As Date
    Sub SetEndDate(NewDate As Date)
    Sub SetStartDate(NewDate As Date)
    Enum Direction
        PreviousOne
        NextOne
    End Enum
End Interface
