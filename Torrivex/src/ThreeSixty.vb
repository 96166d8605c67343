' Sends completion responses for an assignment to outside call centers. SendResponse looks up each
' polygon on the assignment along with its call center, then sends each one to the matching
' routine. The Korterra routine reads the completion details and writes one XML file into a
' tempxml folder under the startup path. It uploads that file by FTP and then records either a
' PositiveResponse row plus the hasResponded flag, or a tbError_360 row, and deletes the file.
' Station codes and reason text pass through EscapeSql before they are concatenated into SQL, and
' TicketInformation is a plain holder for three IDs.
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports VelviDex

Public Class ThreeSixty

    ''' <summary>
    ''' Used to send a response to 360
    ''' </summary>
    ''' <param name="AssignmentID">The ID of the assignment</param>
    ''' <remarks>This needs to be passed in at when on the completing form</remarks>
    Public Shared Sub SendResponse(ByVal ResponseType As ThreeSixtyResponseType, ByVal AssignmentID As Long, Optional ByVal Notes As String = "")
        ' Any exception here is passed to ReportError and not rethrown, so the caller never learns
        ' whether anything was sent.
        Try
            ' Nothing is sent unless setting 93 exists and equals 1; checking ContainsKey first
            ' avoids a missing-key exception on Item.
            If Torrivex.modGV.Settings.ContainsKey(93) Then
                If Torrivex.modGV.Settings.Item(93) = 1 Then
                    ' The query returns one row per polygon on the assignment, joined to that
                    ' polygon's call center and credentials; AssignmentID is a Long, so it becomes
                    ' a plain numeric literal.
                    Dim Query As String = "SELECT PolygonCode,CallCenterID,occid,CustomerCode,Password360 FROM `tbCompletions_AssignmentPolygons` inner join tbAdmin_UtilityPolygons using(PolygonCode) " & _
                    " inner join tbAdmin_CallCenters using (CallCenterID) where AssignmentID=" & AssignmentID
                    Dim Result As DataTable = modGV.cnnServerConnection.SelectTable(Query, True, False)

                    ' Each polygon gets its own response, so three Korterra polygons produce three
                    ' separate uploads; an assignment with no polygons sends nothing.
                    For Each Item As DataRow In Result.Rows

                        ' None and IRTH have no working branch, so polygons on those centers are
                        ' silently skipped.
                        Select Case Item.Item("CallCenterID")
                            Case CallCenter.OntarioOneCall
                                SendResponseWebOOC(ResponseType, AssignmentID, Item.Item("PolygonCode"), Item.Item("Password360"), Notes)
                            Case CallCenter.KorterraIndiana, CallCenter.KorTerraKentucky
                                SendResponseKorterra(ResponseType, AssignmentID, Item.Item("PolygonCode"), Item.Item("occid"), Item.Item("CustomerCode"), Notes)
                            Case CallCenter.None

                        End Select
                    Next
                End If

            End If
        Catch ex As Exception
            CodeConstructionTools.ReportError(ex, "SendResponse:System was unable to complete the operation", "ERROR IN SendResponse")
        Finally

        End Try
    End Sub

    Private Function GetStatus(ByVal AssignmentID As Long)
        Try
            Return Nothing

        Catch ex As Exception
            CodeConstructionTools.ReportError(ex, "GetStatus:System was unable to complete the operation", "ERROR IN GetStatus")
            Return String.Empty
        Finally

        End Try
    End Function


#Region "Web"

    Private Shared Function SendResponseWebOOC(ByVal Status As ThreeSixtyResponseType, ByVal AssignmentID As Long, ByVal StationCode As String, ByVal Password360 As Integer, ByVal Notes As String)
        Try

        Catch ex As Exception
            CodeConstructionTools.ReportError(ex, "SendResponseWebOOC:System was unable to complete the operation", "ERROR IN SendResponseWebOOC")
            Return String.Empty
        Finally

        End Try
    End Function

#End Region

#Region "Korterra"

    ''' <summary>
    ''' Builds and uploads a single locate XML for one polygon; DateChanged and SendNotes are
    ''' skipped, so only CompletedTicket does any work.
    ''' </summary>
    Private Shared Sub SendResponseKorterra(ByVal ResponseType As ThreeSixtyResponseType, ByVal AssignmentID As Long, ByVal StationCode As String, ByVal occid As String, ByVal CustomerCode As String, ByVal Notes As String)
        Dim ftpServerAddress As String = "ftp.korweb.com"
        Dim Username As String = "YOUR_FTP_USERNAME"
        Dim Password As String = "YOUR_FTP_PASSWORD"
        Dim FileName As String = String.Empty
        Dim Writer As XmlTextWriter = Nothing

        ' The folder is created outside the Try, so a failure here is caught by SendResponse's
        ' handler rather than logged to tbError_360.
        Dim TempDirectory As String = Application.StartupPath & "\tempxml\"
        If Not Directory.Exists(TempDirectory) Then
            Directory.CreateDirectory(TempDirectory)
        End If

        Try
            If Not ResponseType = ThreeSixtyResponseType.DateChanged And Not ResponseType = ThreeSixtyResponseType.SendNotes Then

                ' Only billing rows for this assignment and polygon with a positive FieldValue
                ' match; if none do, Rows.Item(0) throws and the Catch records an error row.
                Dim Query As String = "Select CommentsToExcavator,UtilityBillingCatID,reasonid, DateCompleted,RequestNumber,CompletingLocatorID,tbCompletions_AssignmentPolygons.PolygonCode from tbCompletions_Assignments " & _
                " inner join tbCompletions_Primary using(AssignmentID) inner join tbCompletions_AuxiliaryDetails using(PrimaryID) inner join tbAdmin_UtilityPolygons using(UtilityID) inner join tbCompletions_AssignmentPolygons on tbAdmin_UtilityPolygons.PolygonCode = tbCompletions_AssignmentPolygons.PolygonCode and tbCompletions_Assignments.AssignmentID = tbCompletions_AssignmentPolygons.AssignmentID inner join tbCompletions_Billing using(AuxiliaryDetailID) inner join tbAdmin_UtilityBillingCategories using(UtilityBillingCatID) where tbCompletions_Assignments.AssignmentID=" & AssignmentID & " and tbCompletions_AssignmentPolygons.PolygonCode='" & EscapeSql(StationCode) & "' and FieldValue > 0"
                Dim Dt As DataTable = modGV.cnnServerConnection.SelectTable(Query, True, False)
                Dim Row As DataRow = Dt.Rows.Item(0)

                ' The timestamp names the file; FFF drops trailing zeros, so a time of
                ' 13:05:07.120 gives a name ending "13050712.xml".
                FileName = Now.ToString("yyyyMMddHHmmssFFF") & ".xml"
                Writer = New XmlTextWriter(TempDirectory & FileName, System.Text.Encoding.UTF8) 'set the file name and encoding

                ' Passing True writes standalone="yes" into the XML declaration.
                Writer.WriteStartDocument(True)
                Writer.Formatting = Formatting.Indented
                Writer.Indentation = 2

                Writer.WriteStartElement("LocateCollection")

                Writer.WriteStartElement("Locate")


                Writer.WriteAttributeString("type", "CUSTOM2")
                Writer.WriteAttributeString("membercode", StationCode)

                ' The completionid attribute carries the AssignmentID, while membercode appears
                ' both as an attribute and as a child element.
                Writer.WriteAttributeString("completionid", AssignmentID)

                CreateXMLElement(Writer, "customerid", CustomerCode)


                CreateXMLElement(Writer, "occid", occid)

                CreateXMLElement(Writer, "jobid", Row.Item("RequestNumber"))

                CreateXMLElement(Writer, "membercode", StationCode)

                ' Date and time are written as separate elements from the same DateCompleted
                ' value.
                CreateXMLElement(Writer, "completiondtdate", CDate(Row.Item("DateCompleted")).ToString("yyyy-MM-dd"))

                ' HH gives a 24-hour clock and ".000" is copied literally, so 2:30:15 PM becomes
                ' "14:30:15.000" with no real milliseconds.
                CreateXMLElement(Writer, "completiondttime", CDate(Row.Item("DateCompleted")).ToString("HH:mm:ss.000")) 'Needs to be Military Time

                CreateXMLElement(Writer, "operatorid", Row.Item("CompletingLocatorID"))

                CreateXMLElement(Writer, "reasonid", Row.Item("reasonid"))

                CreateXMLElement(Writer, "remarks", Row.Item("CommentsToExcavator"))

                ' reasonid is tested as text with "1" checked first, so "12" counts as marked; a
                ' value containing neither digit writes no flag elements at all.
                If Row.Item("reasonid").contains("1") Then
                    CreateXMLElement(Writer, "ismarked1", "1")
                    CreateXMLElement(Writer, "isclearexcavate1", "0")
                ElseIf Row.Item("reasonid").contains("2") Then
                    CreateXMLElement(Writer, "ismarked1", "0")
                    CreateXMLElement(Writer, "isclearexcavate1", "1")
                End If


                ' These close Locate and then LocateCollection, in the reverse order they were
                ' opened.
                Writer.WriteEndElement()
                Writer.WriteEndElement()
                Writer.WriteEndDocument()

                ' The writer is closed before the upload so the file is flushed and released for
                ' reading.
                Writer.Close()

                Dim client As New Utilites.FTP.FTPclient(ftpServerAddress, Username, Password)

                ' A failed upload is logged and no response is recorded; the file is deleted either way.
                If Not client.Upload(TempDirectory & "\" & FileName, "") Then


                    ' Every upload failure is logged as CompletedTicket, since that is the only
                    ' type that reaches this point.
                    LogError(AssignmentID, StationCode, ThreeSixtyResponseType.CompletedTicket)
                Else
                    ' Passing reasonid as a String picks the overload that stores it in the
                    ' reasonid column.
                    LogResponse(AssignmentID, StationCode, Row.Item("reasonid").ToString)
                End If
                ' The temp file is removed whether the upload succeeded or failed.
                File.Delete(TempDirectory & FileName)
            End If
        Catch ex As Exception
            ' The file name is set only after the query succeeds, so the cleanup below deletes a
            ' file only if one may have been started.
            CodeConstructionTools.ReportError(ex, "SendResponseKorterra: Unable to update the assignment user information on the form.System was unable to complete the operation", "ERROR IN SendResponseKorterra")
            LogError(AssignmentID, StationCode, ThreeSixtyResponseType.CompletedTicket)
            If Writer IsNot Nothing Then
                Writer.Close()
            End If
            If FileName <> String.Empty Then
                If File.Exists(TempDirectory & FileName) Then
                    File.Delete(TempDirectory & FileName)
                End If
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' WriteString escapes XML special characters, so remarks containing "&lt;" or "&amp;" still
    ''' produce well-formed output.
    ''' </summary>
    Private Shared Sub CreateXMLElement(ByRef xmlwriter As XmlTextWriter, ByVal name As String, ByVal value As String)
        xmlwriter.WriteStartElement(name)
        xmlwriter.WriteString(value)
        xmlwriter.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Stores the value in the Status column; the String overload below stores it in reasonid
    ''' instead. Both insert with DateCreated null and then set hasResponded to 1.
    ''' </summary>
    Private Shared Sub LogResponse(ByVal AssignmentID As Long, ByVal StationCode As String, ByVal Status As Integer)
        Try
            Dim InsertQuery As String = "Insert into PositiveResponse (DateCreated,AssignmentID,StationCode,Status) values (null," & AssignmentID & ",'" & EscapeSql(StationCode) & "'," & Status & ")"

            Dim Query As String = "Update tbCompletions_AssignmentPolygons set hasResponded=1 where AssignmentID=" & AssignmentID & " and PolygonCode='" & EscapeSql(StationCode) & "'"

            ' The insert runs first, so if it throws, the update is skipped and hasResponded stays
            ' unchanged.
            cnnServerConnection.ExecuteNonQuery(InsertQuery)
            cnnServerConnection.ExecuteNonQuery(Query)

        Catch ex As Exception
            ' Errors are shown through VelviDexError rather than ReportError, and the caller is
            ' not told.
            VelviDexError.DisplayError(ex)
        End Try
    End Sub
    Private Shared Sub LogResponse(ByVal AssignmentID As Long, ByVal StationCode As String, ByVal Status As String)
        Try
            Dim InsertQuery As String = "Insert into PositiveResponse (DateCreated,AssignmentID,StationCode,reasonid) values (null," & AssignmentID & ",'" & EscapeSql(StationCode) & "','" & EscapeSql(Status) & "')"

            Dim Query As String = "Update tbCompletions_AssignmentPolygons set hasResponded=1 where AssignmentID=" & AssignmentID & " and PolygonCode='" & EscapeSql(StationCode) & "'"

            cnnServerConnection.ExecuteNonQuery(InsertQuery)
            cnnServerConnection.ExecuteNonQuery(Query)

        Catch ex As Exception
            VelviDexError.DisplayError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row with the attempt count at 1 and both timestamps set to now(); the enum is
    ''' concatenated as its number, so CompletedTicket is stored as 1.
    ''' </summary>
    Private Shared Sub LogError(ByVal AssignmentID As Long, ByVal StationCode As String, ByVal Status As ThreeSixtyResponseType)
        Try
            Dim Query As String = "Insert into tbError_360 (ErrorID,AssignmentID,ErrorDate,ThreeSixtyResponseType,StationCode,NumberOfAttempts,LastAttemptMade) values (null," & AssignmentID & ",now()," & Status & ",'" & EscapeSql(StationCode) & "',1,now())"
            modGV.cnnServerConnection.ExecuteNonQuery(Query)

        Catch ex As Exception
            CodeConstructionTools.ReportError(ex, "LogError:System was unable to complete the operation", "ERROR IN LogError")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Null or empty input is returned unchanged; otherwise backslashes and single quotes are
    ''' doubled, so A\B'C becomes A\\B''C.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function
#End Region

#Region "Imports"

    ''' <summary>
    ''' These numeric values are written into the ThreeSixtyResponseType column by LogError.
    ''' </summary>
    Public Enum ThreeSixtyResponseType
        CompletedTicket = 1 '1 
        DateChanged = 2 '2     
        SendNotes = 3 '3
    End Enum

    Public Enum OntarioOneCallStatus
        DoNotRespond = 0
        Clear = 3
        MarkedCompleted = 4
        NotCompletedNeedsAdditional = 5
    End Enum

    ''' <summary>
    ''' These values are matched against the CallCenterID column in SendResponse.
    ''' </summary>
    Public Enum CallCenter
        None = 0
        OntarioOneCall = 1
        KorterraIndiana = 2
        KorTerraKentucky = 3
        IRTH = 4
    End Enum

#End Region
End Class

''' <summary>
''' Holds an assignment ID, a primary ID and an owner ID, all 0 until set.
''' </summary>
Public Class TicketInformation
    Public AssignmentID As Long = 0 '1
    Public PrimaryID As Long = 0 '2
    Public TicketOwner As Long = 0 '3


    ''' <summary>
    ''' Ticket Information
    ''' </summary>
    ''' <param name="NewAssignmentID">Assignment ID</param> 
    ''' <param name="NewPrimaryID">Primary ID</param>
    ''' <param name="NewTicketOwner">Ticket Owner</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal NewAssignmentID As Long, ByVal NewPrimaryID As Long, ByVal NewTicketOwner As Long)

        AssignmentID = NewAssignmentID
        PrimaryID = NewPrimaryID
        TicketOwner = NewTicketOwner

    End Sub
    ''' <summary>
    ''' Leaves all three fields at their default of 0.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
