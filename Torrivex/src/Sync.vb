''' <summary>
''' Syncs one table in both directions between a local and a server database, using per-table sync
''' times kept in each side's Syncs table. The server's Syncs row is also keyed by modGV.ComputerID.
''' SyncTable stores the table and key names in fields before anything else runs, because
''' InitSyncTimes and each later step build their queries from those fields and from the times
''' InitSyncTimes loads. New local rows are pushed first and rekeyed with server keys, then local
''' edits since the last sync go up, then server edits come down. The Syncs times advance only when
''' the upload and download steps both report success.
''' </summary>
Public Class Sync
    Private _LocalDB As VelviDex.IVelviDexDB
    Private _ServerDB As VelviDex.IVelviDexDB
    Private _Table As String
    Private _PrimaryKeyName As String
    'Times for tacking the synchronizations
    Private _LastSyncLocal As Date
    Private _CurrentSyncLocal As Date
    Private _LastSyncServer As Date
    Private _CurrentSyncServer As Date
    'first time table synchronization
    Private isFirstSyncLocal As Boolean = False
    Private isFirstSyncServer As Boolean = False

    Public Sub New(ByVal LocalDatabase As VelviDex.IVelviDexDB, _
                   ByVal ServerDatabase As VelviDex.IVelviDexDB)
        _LocalDB = LocalDatabase
        _ServerDB = ServerDatabase
    End Sub
    ''' <summary>
    ''' Resets the first-sync flags and sets each side's window, from the stored time to now. A
    ''' stored value that converts to the default Date (Nothing) counts as a first sync. The
    ''' server's "now" comes from the server clock, so the download window never mixes the two
    ''' clocks.
    ''' </summary>
    Private Sub InitSyncTimes()
        Try
            isFirstSyncLocal = False
            isFirstSyncServer = False
            'First get our times
            _LastSyncLocal = CDate(_LocalDB.SelectScalar("Select SyncTime from Syncs where TableName='" & _Table & "'", True, False))
            If _LastSyncLocal = Nothing Then
                isFirstSyncLocal = True
            End If
            _CurrentSyncLocal = Now

            _LastSyncServer = CDate(_ServerDB.SelectScalar("Select SyncTime from Syncs where UserID=" & modGV.ComputerID & " and TableName='" & _Table & "'", True, False))
            If _LastSyncServer = Nothing Then
                isFirstSyncServer = True
            End If
            _CurrentSyncServer = CDate(_ServerDB.SelectScalar("Select now()", True, False))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns a map from each newly inserted row's ExcavatorID to its server key. If the upload or
    ''' download step reports failure, the map is returned without moving the Syncs times, so the
    ''' next call reuses the same window. Any exception is displayed and Nothing is returned.
    ''' </summary>
    Public Function SyncTable(ByVal Table As String, ByVal PrimaryKeyName As String) As Dictionary(Of Long, Long)
        Try
            _Table = Table
            _PrimaryKeyName = PrimaryKeyName
            InitSyncTimes()
            '1. Put everything onto the server on the server
            Dim NewKeysList As Dictionary(Of Long, Long) = InsertOntoServer()
            '2. Send local changes to the server
            If Not UpdateServer() Then Return NewKeysList
            '3. Download from server to local
            If Not DownloadToLocal() Then Return NewKeysList
            'Update times
            If isFirstSyncLocal Then
                ' The stored time is the start of this run, so local rows changed during the sync
                ' fall into the next window.
                _LocalDB.ExecuteNonQuery("Insert into Syncs (SyncTime,TableName) values ('" & _LocalDB.ConvertDateAndTime(_CurrentSyncLocal) & "','" & _Table & "')")
            Else
                _LocalDB.ExecuteNonQuery("Update Syncs set SyncTime='" & _LocalDB.ConvertDateAndTime(_CurrentSyncLocal) & "' where TableName='" & _Table & "'")
            End If
            If isFirstSyncServer Then
                _ServerDB.ExecuteNonQuery("Insert into Syncs (SyncTime,TableName,UserID) values ('" & _ServerDB.ConvertDateAndTime(_CurrentSyncServer) & "','" & _Table & "'," & modGV.ComputerID & ")")
            Else
                _ServerDB.ExecuteNonQuery("Update Syncs set SyncTime='" & _ServerDB.ConvertDateAndTime(_CurrentSyncServer) & "' where TableName='" & _Table & "' and UserID=" & modGV.ComputerID)
            End If
            Return NewKeysList
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sends local rows flagged bFieldAdded=1 to the server, then rewrites each local key to the
    ''' server's key and clears the flag, so later syncs match rows by the shared key. A repeated
    ''' ExcavatorID makes Dictionary.Add throw: the error is displayed and Nothing is returned,
    ''' while earlier rows stay inserted.
    ''' </summary>
    Private Function InsertOntoServer() As Dictionary(Of Long, Long)
        Try
            Dim NewData As DataTable = _LocalDB.SelectTable("Select * from " & _Table & " where bFieldAdded=1", True, False)
            Dim NewKeysList As New Dictionary(Of Long, Long)
            Dim NewKey As Long
            For Each mydatarow As DataRow In NewData.Rows
                mydatarow("bFieldAdded") = 0
                NewKey = _ServerDB.InsertRowWIthKey(mydatarow, _Table, _PrimaryKeyName)
                NewKeysList.Add(mydatarow("ExcavatorID"), NewKey)
                ' Matches the key held in the DataRow read locally. For example, a row holding key
                ' 5 that the server stored as 812 becomes key 812 locally.
                _LocalDB.ExecuteNonQuery("Update " & _Table & " set " & _PrimaryKeyName & "=" & NewKey & ",bFieldAdded=0 where " & _PrimaryKeyName & "=" & mydatarow(_PrimaryKeyName))
            Next
            Return NewKeysList
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Uploads local rows whose LastChanged lies strictly between the last and current local sync.
    ''' With 10:00 to 10:30, a row changed at 10:15 is sent and one changed at exactly 10:00 is not.
    ''' A first sync uploads nothing. After an exception the function ends without a Return, giving
    ''' False, which stops SyncTable.
    ''' </summary>
    Private Function UpdateServer() As Boolean
        Try
            If _LastSyncLocal <> Nothing Then
                'send changes to server
                Dim ChangedToUpdate As DataTable = _LocalDB.SelectTable("Select * from " & _Table & " where LastChanged <'" & _LocalDB.ConvertDateAndTime(_CurrentSyncLocal) & "' and LastChanged > '" & _LocalDB.ConvertDateAndTime(_LastSyncLocal) & "'", True, False)
                Dim ServersLastChanged As Date
                For Each myDataRow As DataRow In ChangedToUpdate.Rows
                    ServersLastChanged = CDate(_ServerDB.SelectScalar("Select LastChanged from " & _Table & " where " & _PrimaryKeyName & "=" & myDataRow(_PrimaryKeyName), True, False))
                    ' Year 1 means the server value converted to the default Date. Such rows, and
                    ' rows the server changed after its last sync, go to ResolveConflict instead
                    ' of being written.
                    If ServersLastChanged.Year = 1 Then
                        ResolveConflict()
                    Else
                        If ServersLastChanged > _LastSyncServer Then
                            ResolveConflict()
                        Else
                            _ServerDB.UpdateWithRow(myDataRow, _Table, _PrimaryKeyName, "")
                        End If
                    End If
                Next
            Else
                Return True
            End If
            Return True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function
    ''' <summary>
    ''' An empty local table receives the whole server table. Otherwise only rows whose server
    ''' LastChanged lies strictly inside the server window come down. Each row updates the local row
    ''' with the same primary key, or is inserted if none exists. An exception is displayed and
    ''' yields False.
    ''' </summary>
    Private Function DownloadToLocal() As Boolean
        Try
            Dim LocalCount As Long = _LocalDB.SelectScalar("Select count(" & _PrimaryKeyName & ") from " & _Table, True, False)
            Dim ServerChanges As DataTable
            If LocalCount > 0 Then
                ServerChanges = _ServerDB.SelectTable("Select * from " & _Table & " where LastChanged >'" & _ServerDB.ConvertDateAndTime(_LastSyncServer) & "' and LastChanged <'" & _ServerDB.ConvertDateAndTime(_CurrentSyncServer) & "'", True, False)
            Else
                ServerChanges = _ServerDB.SelectTable("Select * from " & _Table, True, False)
            End If
            Dim exists As Object
            For Each myDataRow As DataRow In ServerChanges.Rows
                exists = _LocalDB.SelectScalar("Select " & _PrimaryKeyName & " from " & _Table & " where " & _PrimaryKeyName & "=" & myDataRow(_PrimaryKeyName), True, False)
                If IsNothing(exists) Then
                    _LocalDB.InsertRow(myDataRow, _Table, "")
                Else
                    _LocalDB.UpdateWithRow(myDataRow, _Table, _PrimaryKeyName, "")
                End If
            Next
            Return True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Function
    Private Sub ResolveConflict()
    End Sub

End Class
