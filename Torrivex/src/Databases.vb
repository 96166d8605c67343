' Syncs a user's time logs between the local SQLite file and the server connection in
' `cnnServerConnection`. `DownloadTimeLogDB` first runs three push steps in order: changed logs,
' new logs, then deletions. It then pulls server data into the local tables. Local rows carry
' `isFieldCreated`/`isFieldChanged` flags and a `ServerID` link, and `TimeLogs_Tomb` holds the
' server IDs of deleted logs. Every step catches its own errors, shows them and returns False.
Imports VelviDex

Module Databases
    Public LocalTimeDB As New VelviDex.SQLiteDB("Data Source=" & Application.StartupPath & "\Databases\timelog2.db;Version=3;")
#Region "More Thans Likely Bust"
    Public Function DownloadTimeLogDB() As Boolean


        Try

            ' `AndAlso` short-circuits, so a failed push skips the later ones. Any failure returns
            ' False before anything is downloaded.
            If UploadUpdatedTimeLogs() = True _
            AndAlso UploadNewTimeLogs() = True _
            AndAlso DeleteOnServer() = True Then

            Else
                Return False
            End If

            ' Seeds the local log table only when the user has no local logs yet. Users who
            ' already have local logs get no server logs here.
            If LocalTimeDB.SelectScalar("Select count(LocalID) from TimeLogs where UserID=" & UserID, True, False) = 0 Then
                Dim LocalID As Long
                Dim SDT As Data.DataTable
                Dim sSDT As String
                sSDT = "Select TimeLogId as ServerID,StartDate,EndDate,Address,Title, RequestNumber, Comments, UserID, AssignmentID,PrimaryID from TimeLogs where UserId=" & UserID
                SDT = cnnServerConnection.SelectTable(sSDT, True, False)
                For Each row As Data.DataRow In SDT.Rows
                    ' The value returned by the insert is used as the `LocalID` that links the
                    ' copied service items to the new local log.
                    LocalID = LocalTimeDB.InsertRowWIthKey(row, "TimeLogs", "")
                    Dim ServiceItemsDT As Data.DataTable = cnnServerConnection.SelectTable("Select ServiceItemID from TimeLog_ServiceItems where TimeLogID=" & row.Item("ServerID"), True, False)
                    For Each ServiceRow As Data.DataRow In ServiceItemsDT.Rows
                        LocalTimeDB.ExecuteNonQuery("Insert into TimeLog_ServiceItems (LocalID,ServiceItemID) values (" & LocalID & "," & ServiceRow.Item("ServiceItemID") & ")")
                    Next
                Next
            End If

            ' Takes the highest local `TaskID` across all users. Only tasks above it are fetched:
            ' if the local maximum is 40, only this user's server tasks with `TaskID` 41 and up
            ' are inserted.
            Dim MAxTaskID As Long = LocalTimeDB.SelectScalar("Select TaskID from Tasks order by TaskID DESC limit 0,1", True, False)

            Dim TaskDT As Data.DataTable = cnnServerConnection.SelectTable("Select * from Tasks where TaskID > " & MAxTaskID & " and UserID=" & UserID, True, False)
            For Each TaskRow As Data.DataRow In TaskDT.Rows
                LocalTimeDB.InsertRow(TaskRow, "Tasks", "")
            Next




            Return True


        Catch ex As Exception
            VelviDexError.DisplayError(ex)
            Return False
        End Try

    End Function

    Private Function UploadNewTimeLogs() As Boolean
        Try

            'use server id's only


            Dim LocalDT As Data.DataTable = LocalTimeDB.SelectTable("Select LocalID as TimeLogID, StartDate,EndDate,Address,Title,RequestNumber,Comments,UserID,AssignmentID,PrimaryID from TimeLogs where isFieldCreated=1", True, False)
            For Each row As Data.DataRow In LocalDT.Rows

                ' A result of -1 is treated as a failed server insert and sent to the Catch.
                Dim ServerID As Long = cnnServerConnection.InsertRowWIthKey(row, "TimeLogs", "TimeLogID")
                If ServerID = -1 Then
                    Throw New Exception
                End If

                ' Link the local row to its server log at once and mark it changed, so a later
                ' failure is finished by the update pass instead of inserting the log again.
                LocalTimeDB.ExecuteNonQuery("update TimeLogs set ServerID=" & ServerID & ", isFieldCreated = 0, isFieldChanged = 1 where LocalID=" & row.Item("TimeLogID"))


                ' The service items are read by the local ID but written under the new server ID.
                Dim ServiceItemsDT As Data.DataTable = LocalTimeDB.SelectTable("Select * from TimeLog_ServiceItems where LocalID=" & row.Item("TimeLogID"), True, False)
                For Each ServiceItemRow As Data.DataRow In ServiceItemsDT.Rows
                    If cnnServerConnection.ExecuteNonQuery("Insert into TimeLog_ServiceItems (TimeLogID,ServiceItemID) values (" & ServerID & "," & ServiceItemRow.Item("ServiceItemID") & ")") = False Then
                        Throw New Exception
                    End If
                Next

                ' The changed flag is cleared only after the log's items are sent, so a log whose
                ' upload throws stays flagged for the update pass.
                LocalTimeDB.ExecuteNonQuery("update TimeLogs set isFieldChanged = 0 where LocalID=" & row.Item("TimeLogID"))

            Next
            Return True

        Catch ex As Exception
            VelviDexError.DisplayError(ex)
            Return False
        End Try
    End Function


    Private Function DeleteOnServer() As Boolean
        Try
            ' Every tombstoned `ServerID` is deleted on the server before the table is emptied. A
            ' failed delete throws first, so the tombstones are kept for the next sync.
            Dim LocalTDT As Data.DataTable = LocalTimeDB.SelectTable("Select ServerID from TimeLogs_Tomb", True, False)
            For Each row As Data.DataRow In LocalTDT.Rows

                If cnnServerConnection.Delete("TimeLogs", "TimeLogID=" & row.Item("ServerID")) = False Then
                    Throw New Exception
                End If
            Next
            LocalTimeDB.EmptyTable("TimeLogs_Tomb")
            Return True

        Catch ex As Exception
            VelviDexError.DisplayError(ex)
            Return False
        End Try
    End Function

    Private Function UploadUpdatedTimeLogs() As Boolean
        Try


            ' Picks changed logs that already exist on the server. `ServerID` is aliased to
            ' `TimeLogID` so the row matches the server key. `LocalID` is carried along to find
            ' the log's local service items.
            Dim LocalDTSQL As String = "Select LocalID,ServerID as TimeLogID, StartDate,EndDate, Address, Title,RequestNumber,Comments,UserID,AssignmentID,PrimaryID from TimeLogs where isFieldChanged=1 and isFieldCreated =0"
            Dim LocalDT As Data.DataTable = LocalTimeDB.SelectTable(LocalDTSQL, True, False)

            For Each row As Data.DataRow In LocalDT.Rows
                'update on serve

                If cnnServerConnection.UpdateWithRow(row, "TimeLogs", "TimeLogID", "LocalID") = False Then
                    Throw New Exception
                End If

                'now do service items

                If cnnServerConnection.Delete("TimeLog_ServiceItems", "TimeLogID=" & row.Item("TimeLogID")) = False Then
                    Throw New Exception
                End If

                Dim SIDT As Data.DataTable = LocalTimeDB.SelectTable("Select * from TimeLog_ServiceItems where LocalID=" & row.Item("LocalID"), True, False)
                For Each SIRow As Data.DataRow In SIDT.Rows

                    If cnnServerConnection.ExecuteNonQuery("Insert into TimeLog_ServiceItems (TimeLogID,ServiceItemID) values (" & row.Item("TimeLogID") & "," & SIRow.Item("ServiceItemID") & ")") = False Then
                        Throw New Exception
                    End If
                Next

            Next

            ' Runs only after every changed row is uploaded. Any throw skips it, so the flags stay
            ' set and the next sync retries those logs.
            LocalTimeDB.ExecuteNonQuery("update TimeLogs set isFieldChanged=0")

            Return True

        Catch ex As Exception
            VelviDexError.DisplayError(ex)
            Return False
        End Try
    End Function
#End Region
End Module
