Imports System.Data.OleDb

''' <summary>
''' Holds the values of one autolog so they can be filled in or changed later. Nothing is written
''' until Commit is called.
''' </summary>
Public Class AutologEntry
    Public AssignmentID As Long = 0
    Public UserID As Long
    Public DescID As Integer
    Public Explanation As String = ""
    Public Time As Date
    Public ServerUpload As Boolean = False

    ''' <summary>
    ''' This class is a helper for a specific user story in which many autologs entries are being added
    ''' but their contents may not be known or completed until the last
    ''' item is known.  This class is used in that case.
    ''' </summary>
    ''' <param name="AID"></param>
    ''' <param name="UID"></param>
    ''' <param name="DID"></param>
    ''' <param name="Exp"></param>
    ''' <param name="logDate"></param>
    ''' <param name="upload"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AID As Long, ByVal UID As Long, ByVal DID As Integer,
                   Optional ByVal Exp As String = "", Optional ByVal logDate As Date = #12:00:00 AM#,
                   Optional ByVal upload As Boolean = False)

        AssignmentID = AID
        UserID = UID
        DescID = DID
        Explanation = Exp
        ' If no date is passed, Time is #12:00:00 AM#, the same value as an unset Date.
        Time = logDate
        ServerUpload = upload

    End Sub

    ''' <summary>
    ''' Writes the field values as they are at this moment. Each call writes another entry.
    ''' </summary>
    Public Sub Commit()
        CreateNewAutolog(AssignmentID, UserID, DescID, Explanation, Time, ServerUpload)
    End Sub

End Class
