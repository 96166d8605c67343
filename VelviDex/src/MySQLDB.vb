Imports MySql
Imports MySql.Data
Imports MySql.Data.Common
Imports MySql.Data.MySqlClient

''' <summary>
''' Implements IVelviDexDB over the MySql.Data client. Most methods open a short-lived connection
''' per call. The instance Connection and Transaction properties let ManualOpen share one connection
''' with ExecuteNonQuery, StoredProcedure and both ExecuteParameterizedNonQuery overloads. The
''' Shared fields below are common to every instance in the process.
''' </summary>
Public Class MySQLDB
    Implements IVelviDexDB

    ''' <summary>
    ''' Set True only while the connection-failure dialog is on screen. A re-entrant select that
    ''' reaches its last attempt during that time takes the sleep branch and gives up instead of
    ''' opening a second dialog.
    ''' </summary>
    Public Shared connectionErrorDisplayed As Boolean = False
    ''' <summary>
    ''' While True, ExecuteNonQuery (and therefore Delete and EmptyTable) appends statements to
    ''' SQLInMemory instead of running them. Because the field is Shared, turning it on for one
    ''' instance buffers writes from all instances.
    ''' </summary>
    Public Shared SQLGathering As Boolean = False
    ''' <summary>
    ''' Holds the buffered statements, each ending in ";", so ExecuteAllStoredQueries can send them
    ''' as one command text.
    ''' </summary>
    Public Shared SQLInMemory As String = String.Empty

    ''' <summary>
    ''' Only stores the connection string; no connection exists until a method needs one.
    ''' </summary>
    Public Sub New(ConnectionString As String)
        Me.ConnectionString = ConnectionString
        _Transaction = Nothing
        _Connection = Nothing
    End Sub

    Public Property ConnectionString As String Implements IVelviDexDB.ConnectionString
    ''' <summary>
    ''' Set by ManualOpen(True). ExecuteNonQuery uses it only while it still belongs to the current
    ''' Connection.
    ''' </summary>
    Public Property Transaction As MySqlTransaction
    ''' <summary>
    ''' The shared connection opened by ManualOpen. The select and insert methods declare a local
    ''' variable with the same name, so they never use or close this one.
    ''' </summary>
    Public Property Connection As MySqlConnection

    ''' <summary>
    ''' Opens the instance connection and, when asked, begins a transaction on it. Returns True on
    ''' success and False after clearing both properties. Pair each successful call with
    ''' ManualClose.
    ''' </summary>
    Public Function ManualOpen(Optional CreateTransaction As Boolean = False) As Boolean Implements IVelviDexDB.ManualOpen
        Try
            Connection = New MySqlConnection(ConnectionString)
            Connection.Open()
            If CreateTransaction Then Transaction = Connection.BeginTransaction()
            Return True
        Catch
            ' Cleared so that later calls open their own connections instead of this failed one.
            If Connection IsNot Nothing Then Connection.Dispose()
            Connection = Nothing
            Transaction = Nothing
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Commits any open transaction, then closes and clears the shared connection. Returns False
    ''' when Close throws, for example when Connection is Nothing because ManualOpen was never
    ''' called or failed.
    ''' </summary>
    Public Function ManualClose() As Boolean Implements IVelviDexDB.ManualClose
        Try
            Try
                ' With no transaction, Transaction is Nothing and this call throws. The inner
                ' Catch absorbs that, and also a failed commit, so the connection is still closed.
                Transaction.Commit()
            Catch

            End Try
            Connection.Close()
            Connection = Nothing
            Return True
        Catch

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Turns gathering off first; otherwise ExecuteNonQuery would append the batch to the buffer
    ''' again and return True without running it. Example: buffer "A;B;" runs as one command holding
    ''' both statements. The buffer is cleared whether or not the batch succeeded.
    ''' </summary>
    Public Function ExecuteAllStoredQueries() As Boolean
        SQLGathering = False
        ExecuteAllStoredQueries = ExecuteNonQuery(SQLInMemory)
        SQLInMemory = ""
    End Function

    ''' <summary>
    ''' Returns True when the statement is buffered or runs without error, and False on any
    ''' exception, with the error detail discarded.
    ''' </summary>
    Public Function ExecuteNonQuery(SQL As String) As Boolean Implements IVelviDexDB.ExecuteNonQuery
        If SQLGathering Then
            ' The ";" separator lets the buffered statements be concatenated into one
            ' multi-statement command.
            SQLInMemory += SQL & ";"
            Return True
        End If
        Dim connectionOpenManually As Boolean = False
        Try
            ' A private connection is created on every call but opened only outside a transaction;
            ' Using disposes it either way.
            Using ownConnection As MySqlConnection = New MySqlConnection(ConnectionString)
                ' Inside a ManualOpen(True) transaction the statement runs on its connection, so it
                ' commits or rolls back with the rest; otherwise it runs on a connection of its own.
                Dim inTransaction As Boolean = Connection IsNot Nothing AndAlso Transaction IsNot Nothing AndAlso Transaction.Connection Is Connection
                ' The ownership check also rejects a stale transaction. After ManualOpen(True) and
                ' a later ManualOpen(False), Transaction still points at the old connection, so
                ' the statement runs on its own connection instead.
                Using cmd As MySqlCommand = New MySqlCommand(SQL, If(inTransaction, Connection, ownConnection))
                    If Not inTransaction Then ownConnection.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        Finally
            If connectionOpenManually Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Retries up to three attempts, each on a fresh connection, and returns the first column of
    ''' the first row in result. Connection and timeout failures get errorCode 1 and are retried.
    ''' Any other exception gets errorCode 2 and stops at once, with success False and the message
    ''' in errorMessage.
    ''' </summary>
    Public Function SelectScalar(SelectSQL As String, Optional newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectScalar
        Dim maxConnectionAttempts As Integer = 3
        Dim connectionAttempt As Integer = 0
        ' This local shadows the instance property, so retries never touch or close a connection
        ' from ManualOpen.
        Dim Connection As MySqlConnection = Nothing
        Dim connectionOpenManually As Boolean = False
        Dim selectResult As New DBResult
        While connectionAttempt < maxConnectionAttempts AndAlso selectResult.success = False
            Try
                ' Set before opening, so Finally closes every attempt's connection, including one
                ' that failed partway through.
                connectionOpenManually = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
                Dim cmd As New MySqlCommand(SelectSQL, Connection)
                ' The timeout is in seconds, so a single query may run for up to an hour.
                cmd.CommandTimeout = 3600
                Dim result As Object = cmd.ExecuteScalar
                selectResult.result = result
                selectResult.success = True
            Catch ex As Exception
                '//could not connect to MySQL
                selectResult.result = Nothing
                selectResult.success = False
                selectResult.errorMessage = ex.Message

                ' Errors are classified by exact message text. Any other wording, including a
                ' localized one, falls into the errorCode 2 branch and is not retried.
                If selectResult.errorMessage = "Unable to connect to any of the specified MySQL hosts." OrElse selectResult.errorMessage = "Timeout expired.  The timeout period elapsed prior to completion of the operation or the server is not responding." Then
                    selectResult.errorCode = 1
                    If connectionOpenManually = False Then ManualClose()
                    connectionAttempt += 1
                    ' Trace with three timeouts: attempts 1 and 2 each sleep 2 seconds. After
                    ' attempt 3 the user is asked. OK resets the counter to 0 for three more
                    ' attempts; Cancel leaves the counter at 3, so the loop ends with success
                    ' False.
                    If connectionAttempt = maxConnectionAttempts AndAlso connectionErrorDisplayed = False Then
                        ' When silent, no dialog is shown and the counter already equals the
                        ' maximum, so the loop ends.
                        If silent Then

                        Else
                            ' Raised before the modal box and lowered after it, so only one dialog
                            ' is shown at a time across all instances.
                            connectionErrorDisplayed = True
                            Dim quit As MsgBoxResult = MsgBox("We are having trouble connecting to the database. Please check your internet connection and then try again. If you don't have access to the internet, press cancel and try again later", MsgBoxStyle.OkCancel, "Cannot Connect to Server")
                            If quit = MsgBoxResult.Ok Then
                                connectionAttempt = 0
                            End If
                            connectionErrorDisplayed = False
                        End If

                    Else
                        ' Also reached at the final attempt when another call's dialog is already
                        ' showing; that call then sleeps once and exits the loop.
                        Threading.Thread.Sleep(2000)
                    End If
                Else
                    selectResult.errorCode = 2
                    ' Jumping the counter to the maximum ends the loop after this single try for
                    ' errors such as SQL syntax errors.
                    connectionAttempt = maxConnectionAttempts
                End If
            Finally
                If connectionOpenManually Then
                    If Connection IsNot Nothing Then
                        Connection.Close()
                        Connection = Nothing
                    End If
                End If
            End Try
        End While
        Return selectResult
    End Function

    ''' <summary>
    ''' Uses the same retry and error-code scheme as SelectScalar, but fills a DataTable or a
    ''' DataSet. Only MySqlException is handled; other exceptions propagate after Finally closes the
    ''' connection. With newAttempt False it returns a fresh DBResult without contacting the server.
    ''' </summary>
    Public Function SelectTableWithoutLimit(SelectSQL As String, Optional newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectTableWithoutLimit
        Dim maxConnectionAttempts As Integer = 3
        Dim connectionAttempt As Integer = 0
        Dim Connection As MySqlConnection = Nothing
        Dim connectionOpenManually As Boolean = False
        Dim selectResult As New DBResult
        If newAttempt = False Then Return selectResult
        While connectionAttempt < maxConnectionAttempts AndAlso selectResult.success = False
            Try
                connectionOpenManually = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
                Dim limit As Integer = 0
                Dim increment As Integer = 2000
                Dim adapter As MySqlDataAdapter
                ' Any ";" in the text, even one inside a string literal, selects a DataSet so that
                ' each result set becomes its own table. For example, "select 1; select 2" gives
                ' two tables. Callers must check which type they received.
                If SelectSQL.Contains(";") Then
                    selectResult.result = New DataSet
                Else
                    selectResult.result = New DataTable
                End If
                adapter = New MySqlDataAdapter(SelectSQL, Connection)
                adapter.SelectCommand.CommandTimeout = 6000
                ' Leaves the filled rows in the Added state rather than Unchanged.
                adapter.AcceptChangesDuringFill = False
                adapter.Fill(selectResult.result)
                selectResult.success = True
                ' Finally still runs on this exit, so the connection is closed before returning.
                Exit While
            Catch ex As MySqlException
                selectResult.result = Nothing
                selectResult.success = False
                selectResult.errorMessage = ex.Message

                If selectResult.errorMessage = "Unable to connect to any of the specified MySQL hosts." OrElse selectResult.errorMessage = "Timeout expired.  The timeout period elapsed prior to completion of the operation or the server is not responding." Then
                    selectResult.errorCode = 1
                    If connectionOpenManually = False Then ManualClose()
                    connectionAttempt += 1
                    If connectionAttempt = maxConnectionAttempts AndAlso connectionErrorDisplayed = False Then
                        If silent Then

                        Else
                            connectionErrorDisplayed = True
                            Dim quit As MsgBoxResult = MsgBox("We are having trouble connecting to the database. Please check your internet connection and then try again. If you don't have access to the internet, press cancel and try again later", MsgBoxStyle.OkCancel, "Cannot Connect to Server")
                            If quit = MsgBoxResult.Ok Then
                                connectionAttempt = 0
                            End If
                            connectionErrorDisplayed = False
                        End If

                    Else
                        Threading.Thread.Sleep(2000)
                    End If
                Else
                    selectResult.errorCode = 2
                    connectionAttempt = maxConnectionAttempts
                End If
            Finally
                If connectionOpenManually Then
                    If Connection IsNot Nothing Then
                        Connection.Close()
                        Connection = Nothing
                    End If
                End If
            End Try
        End While
        Return selectResult
    End Function

    ''' <summary>
    ''' Same retry, error-code and connection handling as SelectTableWithoutLimit, but result is
    ''' always a DataTable.
    ''' </summary>
    Public Function SelectTable(SelectSQL As String, Optional newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectTable
        Dim maxConnectionAttempts As Integer = 3
        Dim connectionAttempt As Integer = 0
        Dim Connection As MySqlConnection = Nothing
        Dim connectionOpenManually As Boolean = False
        Dim selectResult As New DBResult
        If newAttempt = False Then Return selectResult
        While connectionAttempt < maxConnectionAttempts AndAlso selectResult.success = False
            Try
                connectionOpenManually = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
                Dim limit As Integer = 0
                selectResult.result = New DataTable
                Dim adapter As New MySqlDataAdapter(SelectSQL, Connection)
                adapter.SelectCommand.CommandTimeout = 6000
                adapter.AcceptChangesDuringFill = False
                adapter.Fill(selectResult.result)
                selectResult.success = True
                Exit While
            Catch ex As MySqlException
                '//could not connect to MySQL
                selectResult.result = Nothing
                selectResult.success = False
                selectResult.errorMessage = ex.Message

                If selectResult.errorMessage = "Unable to connect to any of the specified MySQL hosts." OrElse selectResult.errorMessage = "Timeout expired.  The timeout period elapsed prior to completion of the operation or the server is not responding." Then
                    selectResult.errorCode = 1
                    If connectionOpenManually = False Then ManualClose()
                    connectionAttempt += 1
                    If connectionAttempt = maxConnectionAttempts AndAlso connectionErrorDisplayed = False Then
                        If silent Then

                        Else
                            connectionErrorDisplayed = True
                            Dim quit As MsgBoxResult = MsgBox("We are having trouble connecting to the database. Please check your internet connection and then try again. If you don't have access to the internet, press cancel and try again later", MsgBoxStyle.OkCancel, "Cannot Connect to Server")
                            If quit = MsgBoxResult.Ok Then
                                connectionAttempt = 0
                            End If
                            connectionErrorDisplayed = False
                        End If

                    Else
                        Threading.Thread.Sleep(2000)
                    End If
                Else
                    selectResult.errorCode = 2
                    connectionAttempt = maxConnectionAttempts
                End If
            Finally
                If connectionOpenManually Then
                    If Connection IsNot Nothing Then
                        Connection.Close()
                        Connection = Nothing
                    End If
                End If
            End Try
        End While
        Return selectResult
    End Function

    ''' <summary>
    ''' The adapter opens and closes its own connection from the string. Sorting happens
    ''' client-side: OrderByClause uses DataView.Sort syntax such as "Name ASC, Id DESC", not SQL.
    ''' Returns Nothing on a MySqlException; an invalid sort expression throws a different exception
    ''' that is not caught here.
    ''' </summary>
    Public Function SelectTableOrdered(selectSQL As String, OrderByClause As String) As DataTable Implements IVelviDexDB.SelectTableOrdered
        Dim adapter As MySqlDataAdapter
        Try
            adapter = New MySqlDataAdapter(selectSQL, ConnectionString)
            adapter.SelectCommand.CommandTimeout = 6000
            Dim resultTable As New DataTable
            adapter.Fill(resultTable)
            Dim sortedView As DataView = New DataView(resultTable)
            sortedView.Sort = OrderByClause
            ' ToTable returns a new table in the view's sorted order; resultTable itself stays
            ' unsorted.
            SelectTableOrdered = sortedView.ToTable
        Catch ex As MySqlException
            '//could not connect to MySQL
            SelectTableOrdered = Nothing
        Finally
            adapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the insert and "select last_insert_id()" on the same connection in one command. The
    ''' insert yields no result set, so ExecuteScalar reads the generated key. On this fresh
    ''' connection, an insert that generates no auto-increment value returns 0. Any failure returns
    ''' -1.
    ''' </summary>
    Public Function InsertWithNewKey(InsertSQL As String) As Long Implements IVelviDexDB.InsertWithNewKey
        Dim Connection As New MySqlConnection(ConnectionString)
        Dim connectionOpenManually As Boolean = False
        Try
            Connection.Open()
            Dim cmd As New MySqlCommand(InsertSQL & ";select last_insert_id()", Connection)
            cmd.CommandTimeout = 300
            Return cmd.ExecuteScalar
        Catch ex As Exception
            Return -1
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds a parameterized INSERT from every column of the row's table except
    ''' IgnoreThisPrimaryKey, so the server can generate that key, then returns last_insert_id() as
    ''' in InsertWithNewKey, or -1 on failure.
    ''' </summary>
    Public Function InsertRowWIthKey(row As DataRow, Table As String, Optional IgnoreThisPrimaryKey As String = "") As Long Implements IVelviDexDB.InsertRowWIthKey
        Dim connectionOpenManually As Boolean = False
        Dim StatementString As String
        Dim SqlToExecute As String
        Dim values As New List(Of Object)
        Dim Connection As New MySqlConnection(ConnectionString)
        Try
            Connection.Open()
            StatementString = "Insert into " & Table & "("
            SqlToExecute = ") values ("
            For Each col As DataColumn In row.Table.Columns
                If col.ColumnName <> IgnoreThisPrimaryKey Then
                    StatementString += col.ColumnName & ","
                    ' DateTime values are written inline as quoted ConvertDateAndTime text. When
                    ' CDate fails, for example on DBNull, NULL is written instead.
                    If col.DataType Is System.Type.GetType("System.DateTime") Then
                        Try
                            SqlToExecute += "'" & ConvertDateAndTime(CDate(row.Item(col.ColumnName))) & "',"
                        Catch ex As Exception
                            SqlToExecute += "NULL,"
                        End Try
                    Else
                        ' Parameter names come from values.Count, so numbering stays contiguous
                        ' even though DateTime columns are skipped. Example: columns Id, Name, Age
                        ' with Id ignored gives "Insert into T(Name,Age) values (@p0,@p1)".
                        SqlToExecute += "@p" & values.Count & ","
                        values.Add(row.Item(col.ColumnName))
                    End If
                End If
            Next
            Dim FullSQLStatement As String = String.Empty
            ' Each Substring removes the trailing comma. If no columns remain, it removes "("
            ' instead, the statement fails and -1 is returned.
            FullSQLStatement = StatementString.Substring(0, StatementString.Length - 1) & SqlToExecute.Substring(0, SqlToExecute.Length - 1) + ")"
            Dim cmd As New MySqlCommand(FullSQLStatement & ";select last_insert_id()", Connection)
            For i As Integer = 0 To values.Count - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.CommandTimeout = 300
            Return cmd.ExecuteScalar
        Catch ex As Exception
            Return -1
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Produces year-month-day hour:minute:second with no zero padding, using the 24-hour Hour.
    ''' Example: month 3, day 7, hour 14, minute 5, second 0 gives "...-3-7 14:5:0".
    ''' </summary>
    Public Function ConvertDateAndTime(InputDate As Date) As String Implements IVelviDexDB.ConvertDateAndTime
        ConvertDateAndTime = InputDate.Year & "-" & InputDate.Month & "-" & InputDate.Day & " " & InputDate.Hour & ":" & InputDate.Minute & ":" & InputDate.Second
    End Function

    ''' <summary>
    ''' Pads month and day to two digits; the year is used as is. Example: month 3, day 7 gives
    ''' "...-03-07".
    ''' </summary>
    Public Function ConvertDateOnly(InputDate As Date) As String Implements IVelviDexDB.ConvertDateOnly
        Dim DateToReturn As String
        Dim month As String
        Dim day As String
        Try
            If InputDate.Month < 10 Then
                month = "0" & InputDate.Month
            Else
                ' The Integer month is converted implicitly to its digit string here and for day
                ' below.
                month = InputDate.Month
            End If
            If InputDate.Day < 10 Then
                day = "0" & InputDate.Day
            Else
                day = InputDate.Day
            End If
            DateToReturn = InputDate.Year & "-" & month & "-" & day
        Catch ex As Exception
            DateToReturn = String.Empty
        End Try
        Return DateToReturn
    End Function

    ''' <summary>
    ''' Goes through ExecuteNonQuery, so it is buffered while SQLGathering is on and joins an active
    ''' ManualOpen transaction.
    ''' </summary>
    Public Function Delete(table As String, WhereClause As String) As Boolean Implements IVelviDexDB.Delete
        Return ExecuteNonQuery("Delete from " & table & " where " & WhereClause)
    End Function

    ''' <summary>
    ''' Copies the matching rows into a table named table &amp; "_tomb" with the same column names,
    ''' then deletes them. Each copy runs on its own connection, separate from the delete. Rows
    ''' copied before a failed copy stay in the tomb table and the delete is skipped. A failed
    ''' select leaves result Nothing, and the loop then throws into the Catch, returning False.
    ''' </summary>
    Public Function DeleteWithTomb(table As String, WhereClause As String) As Boolean Implements IVelviDexDB.DeleteWithTomb
        Try
            ' "distinct" collapses fully identical rows so each is copied once.
            Dim rows As DBResult = SelectTable("Select distinct * from " & table & " where " & WhereClause)
            Dim resultTable As DataTable = rows.result
            For Each row As DataRow In resultTable.Rows
                If Not InsertRow(row, table & "_tomb") Then Return False
            Next
            ExecuteNonQuery("Delete from " & table & " where " & WhereClause)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the same kind of INSERT as InsertRowWIthKey, but returns True or False instead of a
    ''' key. PrimaryKey is skipped when it matches a column name; with the default "", every column
    ''' is inserted.
    ''' </summary>
    Public Function InsertRow(row As DataRow, table As String, Optional PrimaryKey As String = "") As Boolean Implements IVelviDexDB.InsertRow
        Dim cmd As MySqlCommand
        Dim StatementString As String
        Dim SqlToExecute As String
        Dim values As New List(Of Object)
        Dim Connection As New MySqlConnection(ConnectionString)
        Try
            Connection.Open()
            StatementString = "Insert into " & table & "("
            SqlToExecute = ") values ("
            For Each col As DataColumn In row.Table.Columns
                If col.ColumnName = PrimaryKey Then

                Else
                    StatementString += col.ColumnName & ","
                    ' A DBNull DateTime is not inlined; it goes through the parameter path, so the
                    ' value sent is the DBNull itself.
                    If col.DataType Is Type.GetType("System.DateTime") AndAlso Not IsDBNull(row.Item(col.ColumnName)) Then
                        SqlToExecute += "'" & ConvertDateAndTime(row.Item(col.ColumnName)) & "',"
                    Else
                        SqlToExecute += "@p" & values.Count & ","
                        values.Add(row.Item(col.ColumnName))
                    End If
                End If
            Next
            Dim FullSQLStatement As String = String.Empty
            FullSQLStatement = StatementString.Substring(0, StatementString.Length - 1) & SqlToExecute.Substring(0, SqlToExecute.Length - 1) + ")"
            cmd = New MySqlCommand(FullSQLStatement, Connection)
            For i As Integer = 0 To values.Count - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.CommandTimeout = 300
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            Connection.Close()
        End Try
    End Function

    Public Function UpdateWithRow(row As DataRow, Table As String, PrimaryKeyName As String, Optional IgnoreField As String = "") As Boolean Implements IVelviDexDB.UpdateWithRow
        Try
            Dim values As New List(Of Object)
            Dim updateString As String = "update " & Table & " set "
            For Each Column As DataColumn In row.Table.Columns
                'if the column is DBNULL and you put an apostrophe around the value the insert fails
                'therefore if it is DBNULL set the value to null
                If Column.ColumnName = IgnoreField Then Continue For
                If Column.ColumnName = PrimaryKeyName Then Continue For
                If IsDBNull(row.Item(Column.ColumnName)) Then
                    ' A DBNull is written as a literal null and adds no parameter, so @p numbers
                    ' count only non-null columns.
                    updateString += Column.ColumnName + "=null,"
                    Continue For
                End If
                If Column.DataType Is System.Type.GetType("System.DateTime") Then
                    If IsDBNull(row.Item(Column.ColumnName)) Then
                        updateString += Column.ColumnName + "=null,"
                    Else
                        updateString += Column.ColumnName + "=@p" & values.Count & ","
                        ' DateTime values are sent as ConvertDateAndTime text rather than as
                        ' DateTime parameters.
                        values.Add(ConvertDateAndTime(row.Item(Column.ColumnName)))
                    End If
                ElseIf Column.DataType Is System.Type.GetType("System.Int32") Then
                    updateString += Column.ColumnName + "=@p" & values.Count & ","
                    ' Concatenating with "" turns Int32 and Byte values into their decimal
                    ' strings.
                    values.Add("" & row.Item(Column.ColumnName))
                ElseIf Column.DataType Is System.Type.GetType("System.Byte") Then
                    updateString += Column.ColumnName + "=@p" & values.Count & ","
                    values.Add("" & row.Item(Column.ColumnName))
                Else
                    updateString += Column.ColumnName + "=@p" & values.Count & ","
                    values.Add(CStr(row.Item(Column.ColumnName)))
                End If

            Next
            Using updateConnection As New MySqlConnection(ConnectionString)
                ' Substring drops the last comma. If every column was skipped, "set" is left with
                ' nothing after it and the statement fails, returning False.
                Using cmd As New MySqlCommand(updateString.Substring(0, updateString.Length - 1) + " where " + PrimaryKeyName + "=@pk", updateConnection)
                    For i As Integer = 0 To values.Count - 1
                        cmd.Parameters.AddWithValue("@p" & i, values(i))
                    Next
                    ' The key keeps its original type because it is passed straight from the row.
                    cmd.Parameters.AddWithValue("@pk", row.Item(PrimaryKeyName))
                    updateConnection.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the retrying SelectScalar with its defaults, so a connection failure can show the
    ''' dialog. Only result is returned, giving Nothing on failure with the error details dropped.
    ''' </summary>
    Public Function SelectScalar(Table As String, Column As String, WhereClause As String) As Object Implements IVelviDexDB.SelectScalar
        Return SelectScalar("Select " & Column & " from " & Table & " where " & WhereClause).result
    End Function

    ''' <summary>
    ''' Returns Nothing when the retrying SelectTable fails, because result is then Nothing.
    ''' </summary>
    Public Function SelectTable(Table As String, WhereCaluse As String) As DataTable Implements IVelviDexDB.SelectTable
        Dim result As DBResult = SelectTable("Select * from " & Table & " where " & WhereCaluse)
        Return CType(result.result, DataTable)
    End Function

    ''' <summary>
    ''' Deletes every row; like Delete, it is buffered while SQLGathering is on.
    ''' </summary>
    Public Function EmptyTable(TableName As String) As Boolean Implements IVelviDexDB.EmptyTable
        Return ExecuteNonQuery("Delete from " + TableName)
    End Function

    ''' <summary>
    ''' Calls a stored procedure and returns one DataSet table per result set it produces, or
    ''' Nothing on a MySqlException. It reuses the ManualOpen connection when one exists. Otherwise
    ''' it places a temporary connection in the instance property for the duration of the call.
    ''' </summary>
    Public Function StoredProcedure(ProcedureName As String, ParamArray Parameters() As SQLParameter) As DataSet
        Dim ManuallyOpened As Boolean = False
        Try
            If Connection Is Nothing Then
                ' The flag makes Finally close only a connection this call created, leaving a
                ' ManualOpen connection open for its owner.
                ManuallyOpened = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
            End If
            Dim cmd As MySqlCommand
            cmd = New MySqlCommand(ProcedureName)
            cmd.Connection = Connection
            cmd.CommandType = CommandType.StoredProcedure
            For Each param As SQLParameter In Parameters
                ' The "@" is added here, so callers pass bare parameter names.
                cmd.Parameters.AddWithValue("@" + param.ParameterName, param.ParameterValue)
            Next
            Dim adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(cmd)
            adapter.SelectCommand.CommandTimeout = 6000
            Dim results As New DataSet
            adapter.Fill(results)
            Return results

        Catch ex As MySql.Data.MySqlClient.MySqlException
            '//could not connect to MySQL
            Return Nothing
        Finally
            If ManuallyOpened Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Function

    Public Function ExecuteParameterizedNonQuery(sql As String, parameters As Generic.Dictionary(Of String, String), returnID As Boolean) As Long Implements IVelviDexDB.ExecuteParameterizedNonQuery
        Dim ManuallyOpened As Boolean = False
        Try
            If Connection Is Nothing Then
                ManuallyOpened = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
            End If


            Dim cmd As MySqlCommand
            If returnID Then
                cmd = New MySqlCommand(sql & ";select last_insert_id()", Connection)
            Else
                cmd = New MySqlCommand(sql, Connection)
            End If
            For Each k In parameters
                cmd.Parameters.AddWithValue(k.Key, k.Value)
            Next

            If returnID Then
                ' The key is converted to Integer, so an identifier above Integer.MaxValue
                ' overflows, the Catch runs and -1 is returned.
                Dim NewKey As Integer = cmd.ExecuteScalar
                Return NewKey
            Else
                cmd.ExecuteNonQuery()
                Return 1
            End If
        Catch ex As Exception
            Return -1
        Finally
            If ManuallyOpened Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the String overload, but values keep their own types, so AddWithValue infers
    ''' each parameter's type and DBNull.Value can be passed.
    ''' </summary>
    Public Function ExecuteParameterizedNonQuery(sql As String, parameters As Generic.Dictionary(Of String, Object), returnID As Boolean) As Long Implements IVelviDexDB.ExecuteParameterizedNonQuery
        Dim ManuallyOpened As Boolean = False
        Try
            If Connection Is Nothing Then
                ManuallyOpened = True
                Connection = New MySqlConnection(ConnectionString)
                Connection.Open()
            End If
            Dim cmd As MySqlCommand
            If returnID Then
                cmd = New MySqlCommand(sql & ";select last_insert_id()", Connection)
            Else
                cmd = New MySqlCommand(sql, Connection)
            End If
            For Each k In parameters
                cmd.Parameters.AddWithValue(k.Key, k.Value)
            Next

            If returnID Then
                ' The same Integer conversion applies here, with the same overflow outcome of -1.
                Dim NewKey As Integer = cmd.ExecuteScalar
                Return NewKey
            Else
                cmd.ExecuteNonQuery()
                Return 1
            End If
        Catch ex As Exception
            Return -1
        Finally
            If ManuallyOpened Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Function


End Class
