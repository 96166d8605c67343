' Runs the program's database work against SQLite through System.Data.SQLite, behind the
' IVelviDexDB contract. Connection is the shared state: ManualOpen sets it, optionally with a
' Transaction, and ManualClose commits and clears it. While Connection is set, every query method
' runs on it and leaves it open; when it is Nothing, each method opens its own connection and
' closes it in Finally. Errors never escape a method and come back as False, -1, Nothing or a
' DBResult whose success was not set. Row helpers turn a DataRow's columns into INSERT or UPDATE
' text with @p0, @p1 placeholders, and DeleteWithTomb chains a select, InsertRow calls and a
' delete.
Imports System.Data.SQLite

Public Class SQLiteDB
	Implements IVelviDexDB
	''' <summary>
	''' Only stores the connection string; no connection is opened until ManualOpen or a query
	''' method needs one.
	''' </summary>
	Public Sub New(ByVal ConnectionStr As String)
		_ConnectionString = ConnectionStr
		_Transaction = Nothing
		_Connection = Nothing
	End Sub

	Private _ConnectionString As String
	Public Property ConnectionString As String Implements IVelviDexDB.ConnectionString
		Get
			Return _ConnectionString
		End Get
		Set(value As String)
			_ConnectionString = value
		End Set
	End Property

	''' <summary>
	''' Set by ManualOpen when a transaction is requested, then committed and cleared by
	''' ManualClose; Nothing means no transaction is pending.
	''' </summary>
	Private _Transaction As SQLiteTransaction
	Public Property Transaction As SQLiteTransaction
		Get
			Return _Transaction
		End Get

			Set(value As SQLiteTransaction)
				_Transaction = value
			End Set
	End Property

	''' <summary>
	''' Nothing means there is no shared connection; each query method tests this to decide whether
	''' to open, and afterwards close, a connection of its own.
	''' </summary>
	Private _Connection As SQLiteConnection
	Public Property Connection As SQLiteConnection
		Get
			Return _Connection
		End Get

			Set(value As SQLiteConnection)
				_Connection = value
			End Set
	End Property

	''' <summary>
	''' Each call assigns a new Connection, so call ManualClose before opening again. Returns False
	''' if the open or BeginTransaction fails; the connection is then closed and cleared, so later
	''' calls open their own.
	''' </summary>
	Public Function ManualOpen(Optional ByVal CreateTransaction As Boolean = False) As Boolean Implements IVelviDexDB.ManualOpen
		Try
			Connection = New SQLiteConnection(ConnectionString)
			Connection.Open()
			If CreateTransaction Then
				Transaction = Connection.BeginTransaction
			End If
			Return True
		Catch
			If Not IsNothing(Connection) Then Connection.Dispose()
			Connection = Nothing
			Transaction = Nothing
			Return False
		End Try
	End Function

	''' <summary>
	''' A failed commit (e.g. on a busy database) returns False; the connection is still closed,
	''' which rolls the work back. With no transaction begun there is nothing to commit.
	''' </summary>
	Public Function ManualClose() As Boolean Implements IVelviDexDB.ManualClose
		Dim committed As Boolean = True
		Try
			Try
				If Not IsNothing(Transaction) Then Transaction.Commit()
			Catch
				committed = False
			End Try
			' Cleared so that a later close without a transaction does not commit this one again.
			Transaction = Nothing
			' If ManualOpen was never called or failed, Connection is Nothing, so Close throws and
			' the outer Catch returns False; Transaction has already been cleared by then.
			Connection.Close()
			Connection = Nothing
			Return committed
		Catch
			Return False
		End Try
	End Function

	Public Function ExecuteNonQuery(ByVal SQL As String) As Boolean Implements IVelviDexDB.ExecuteNonQuery

		' Records whether this call opened the connection itself, so Finally closes only that one
		' and never a connection set by ManualOpen.
		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim comm As SQLiteCommand = New SQLiteCommand(SQL, Connection)
			' The affected-row count is discarded: True means the statement ran without an
			' exception, even if it touched no rows.
			comm.ExecuteNonQuery()

			Return True
		Catch ex As Exception
			Return False
		Finally
			If NeedClose Then

				Connection.Close()
				Connection = Nothing
			End If
		End Try


	End Function


	''' <summary>
	''' ExecuteScalar yields the first column of the first row: Nothing when the query returns no
	''' rows, and DBNull when that value is SQL NULL.
	''' </summary>
	Public Function SelectScalar(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectScalar

		Dim result As New DBResult()
		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim comm As SQLiteCommand = New SQLiteCommand(SelectSQL, Connection)
			result.result = comm.ExecuteScalar
			' success is set only after ExecuteScalar returns, so on any exception the caller gets
			' the DBResult as it was constructed.
			result.success = True

			Return result
		Catch ex As Exception
			Return result
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try

	End Function

	Function SelectTableWithoutLimit(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectTableWithoutLimit
		Dim result As New DBResult()
		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim dataAdapter As New SQLiteDataAdapter(SelectSQL, Connection)
			' The table is attached before Fill, so if Fill throws, result.result may already hold
			' an empty or partly filled table while success was never set.
			result.result = New DataTable
			dataAdapter.Fill(result.result)
			result.success = True

			Return result
		Catch ex As Exception
			Return result
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try
	End Function

	Function SelectTable(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional silent As Boolean = False) As DBResult Implements IVelviDexDB.SelectTable
		Dim result As New DBResult()
		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim dataAdapter As New SQLiteDataAdapter(SelectSQL, Connection)
			result.result = New DataTable
			dataAdapter.Fill(result.result)
			result.success = True

			Return result
		Catch ex As Exception
			Return result
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try
	End Function

	''' <summary>
	''' Sorts in memory, not in SQL. The whole result is filled first, then a DataView with an empty
	''' row filter applies OrderByClause (e.g. "Name ASC, Id DESC") as its sort, and ToTable copies
	''' the rows out in that order. An invalid sort expression throws inside the Try and yields
	''' Nothing.
	''' </summary>
	Function SelectTableOrdered(ByVal SelectSQL As String, ByVal OrderByClause As String) As DataTable Implements IVelviDexDB.SelectTableOrdered
		Dim NeedClose As Boolean = False
		Dim result As DataTable
		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim dataAdapter As New SQLiteDataAdapter(SelectSQL, Connection)
			result = New DataTable
			dataAdapter.Fill(result)

			Return New DataView(result, "", OrderByClause, DataViewRowState.CurrentRows).ToTable
		Catch ex As Exception
			Return Nothing
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try
	End Function

	''' <summary>
	''' Runs the insert, then reads last_insert_rowid(), which SQLite tracks per connection; that is
	''' why both commands share Connection. Returns -1 on any exception.
	''' </summary>
	Function InsertWithNewKey(ByVal InsertSQL As String) As Long Implements IVelviDexDB.InsertWithNewKey
		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim comm As SQLiteCommand 'store in command object
			comm = New SQLiteCommand(InsertSQL, Connection)
			comm.ExecuteNonQuery()

			Dim comm2 As SQLiteCommand
			' If the statement inserted nothing, this gives the previous insert's rowid on this
			' connection, or 0 on a freshly opened one.
			comm2 = New SQLiteCommand("Select last_insert_rowid()", Connection)

			Return comm2.ExecuteScalar
		Catch ex As Exception
			Return -1
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try


	End Function

	''' <summary>
	''' The clause is concatenated verbatim: ("Items", "Id=5") runs "Delete from Items where Id=5".
	''' An empty clause leaves nothing after "where", so the statement fails and the result is
	''' False.
	''' </summary>
	Function Delete(ByVal table As String, ByVal WhereClause As String) As Boolean Implements IVelviDexDB.Delete
		Return ExecuteNonQuery("Delete from " & table & " where " & WhereClause)

	End Function


	''' <summary>
	''' Archives before deleting. Matching rows are inserted with every column, key included, into
	''' table &amp; "_tomb" (for "Items", "Items_tomb"), so that table needs the same column names.
	''' Only after that are the originals deleted.
	''' </summary>
	Function DeleteWithTomb(ByVal table As String, ByVal WhereClause As String) As Boolean Implements IVelviDexDB.DeleteWithTomb
		Try
			' distinct collapses fully identical rows, so each distinct row is archived once even
			' though the delete removes all of its copies.
			Dim DeletedRows As DataTable = SelectTable("Select distinct * from " & table & " where " & WhereClause)

			For Each row As DataRow In DeletedRows.Rows
				' The first failed insert returns False before the delete runs; rows copied before
				' it stay in the tomb table.
				If Not InsertRow(row, table & "_tomb") Then Return False
			Next

			ExecuteNonQuery("Delete from " & table & " where " & WhereClause)

			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Function InsertRow(ByVal row As DataRow, ByVal table As String, Optional ByVal PrimaryKey As String = "") As Boolean Implements IVelviDexDB.InsertRow


		Dim NeedClose As Boolean = False
		Try


			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If


			Dim comm As SQLiteCommand 'store in command object

			Dim sql As String = "Insert into " & table & "("
			Dim sql2 As String = ") values ("
			Dim values As New Dictionary(Of String, Object)
			For Each col As DataColumn In row.Table.Columns
				If col.ColumnName <> PrimaryKey Then
					sql &= col.ColumnName & ","
					' values.Count grows by one per included column, so placeholders run @p0, @p1
					' with no gaps and line up with the column list.
					Dim paramName As String = "@p" & values.Count
					sql2 &= paramName & ","
					' DBNull binds as SQL NULL and DateTime as ConvertDateAndTime text. Every
					' other type is bound as text, and non-strings are made into strings by
					' concatenating with an empty string.
					If IsDBNull(row(col.ColumnName)) Then
						values.Add(paramName, DBNull.Value)
					ElseIf col.DataType Is Type.GetType("System.DateTime") Then
						values.Add(paramName, ConvertDateAndTime(row(col.ColumnName)))
					ElseIf col.DataType Is Type.GetType("System.String") Then
						values.Add(paramName, CStr(row(col.ColumnName)))
					Else
						values.Add(paramName, String.Empty & row(col.ColumnName))
					End If

				End If
			Next

			Dim InsertSql As String = String.Empty
			' Drops the trailing comma from both halves. If every column was skipped, the cuts
			' remove the "(" characters instead, giving "Insert into T) values )", which fails and
			' returns False.
			InsertSql = sql.Substring(0, sql.Length - 1) & sql2.Substring(0, sql2.Length - 1) & ")"
			comm = New SQLiteCommand(InsertSql, Connection)
			For Each p As KeyValuePair(Of String, Object) In values
				comm.Parameters.AddWithValue(p.Key, p.Value)
			Next
			comm.ExecuteNonQuery()


			Return True
		Catch ex As Exception
			Return False
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try
	End Function

	''' <summary>
	''' Same insert as InsertRow, but returns the new rowid, or -1 on failure.
	''' </summary>
	Function InsertRowWIthKey(ByVal row As DataRow, ByVal Table As String, Optional ByVal IgnorethisPrimaryKey As String = "") As Long Implements IVelviDexDB.InsertRowWIthKey

		Dim NeedClose As Boolean = False
		Try


			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If


			Dim comm As SQLiteCommand 'store in command object

			Dim sql As String = "Insert into " & Table & "("
			Dim sql2 As String = ") values ("
			Dim values As New Dictionary(Of String, Object)
			For Each col As DataColumn In row.Table.Columns
				If col.ColumnName <> IgnorethisPrimaryKey Then
					sql &= col.ColumnName & ","
					Dim paramName As String = "@p" & values.Count
					sql2 &= paramName & ","
					If IsDBNull(row(col.ColumnName)) Then
						values.Add(paramName, DBNull.Value)
					ElseIf col.DataType Is Type.GetType("System.DateTime") Then
						values.Add(paramName, ConvertDateAndTime(row(col.ColumnName)))
					ElseIf col.DataType Is Type.GetType("System.String") Then
						values.Add(paramName, CStr(row(col.ColumnName)))
					Else
						values.Add(paramName, String.Empty & row(col.ColumnName))
					End If

				End If
			Next

			Dim InsertSql As String = String.Empty
			InsertSql = sql.Substring(0, sql.Length - 1) & sql2.Substring(0, sql2.Length - 1) & ")"
			comm = New SQLiteCommand(InsertSql, Connection)
			For Each p As KeyValuePair(Of String, Object) In values
				comm.Parameters.AddWithValue(p.Key, p.Value)
			Next
			comm.ExecuteNonQuery()

			' The rowid read here belongs to the insert just run, because both commands use the
			' same connection.
			Dim comm2 As SQLiteCommand
			comm2 = New SQLiteCommand("Select last_insert_rowid()", Connection)

			Return comm2.ExecuteScalar
		Catch ex As Exception
			Return -1
		Finally
			If NeedClose Then
				Connection.Close()
				Connection = Nothing
			End If
		End Try
	End Function

	''' <summary>
	''' Builds "Select Column from Table where WhereClause" and returns the value the other
	''' overload's DBResult holds.
	''' </summary>
	Public Function SelectScalar(ByVal Table As String, ByVal Column As String, ByVal WhereClause As String) As Object Implements IVelviDexDB.SelectScalar
		' On failure this is whatever the DBResult holds, since success is not checked; with no
		' matching row it is Nothing.
		Return SelectScalar("Select " & Column & " from " & Table & " where " & WhereClause).result
	End Function


	Public Function SelectTable(ByVal Table As String, ByVal WhereCaluse As String) As DataTable Implements IVelviDexDB.SelectTable
		Return SelectTable("Select * from " & Table & " where " & WhereCaluse)
	End Function

	Public Function UpdateWithRow(ByVal row As DataRow, ByVal Table As String, ByVal PrimaryKeyName As String, Optional ByVal IgnoreField As String = "") As Boolean Implements IVelviDexDB.UpdateWithRow


		Try

			Dim UpdateSql As String = "update " & Table & " set "
			Dim values As New Dictionary(Of String, Object)
			For Each col As DataColumn In row.Table.Columns
				If col.ColumnName <> IgnoreField Then
					If col.ColumnName <> PrimaryKeyName Then
						Dim paramName As String = "@p" & values.Count
						' Null values of any type are written inline as =null and take no
						' placeholder number, so numbering stays contiguous; non-null DateTime
						' values go through ConvertDateAndTime.
						If col.DataType Is Type.GetType("System.DateTime") OrElse IsDBNull(row(col.ColumnName)) Then
							If IsDBNull(row(col.ColumnName)) Then
								UpdateSql = UpdateSql & col.ColumnName & "=null,"
							Else
								UpdateSql = UpdateSql & col.ColumnName & "=" & paramName & ","
								values.Add(paramName, ConvertDateAndTime(row(col.ColumnName)))
							End If

						ElseIf col.DataType Is Type.GetType("System.String") Then
							UpdateSql = UpdateSql & col.ColumnName & "=" & paramName & ","
							values.Add(paramName, CStr(row(col.ColumnName)))
						Else
							UpdateSql = UpdateSql & col.ColumnName & "=" & paramName & ","
							values.Add(paramName, String.Empty & row(col.ColumnName))
						End If
					End If
				End If
			Next

			Dim keyParamName As String = "@p" & values.Count
			values.Add(keyParamName, row(PrimaryKeyName))
			' If no column was set, Substring cuts the space after "set" instead of a comma, and
			' the statement fails. Success only means no exception, so an update matching no row
			' still returns True.
			If ExecuteParameterizedNonQuery(UpdateSql.Substring(0, UpdateSql.Length - 1) & " where " & PrimaryKeyName & "=" & keyParamName, values, False) = -1 Then Return False
			Return True

		Catch ex As Exception
			Return False

		End Try

	End Function

	Function ConvertDateAndTime(ByVal InputDate As System.DateTime) As String Implements IVelviDexDB.ConvertDateAndTime
		' this function will convert a convention date into YYYY-MM-DD HH:mi:ss format
		Try

			' The invariant culture and the 24-hour HH pattern fix the separators and digits, so a
			' time of 2:07:09 PM comes out as 14:07:09.
			Return InputDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)

		Catch ex As Exception
			Return String.Empty
		End Try
	End Function

	''' <summary>
	''' Pads month and day to two digits by hand: month 3 becomes "03" and day 12 stays "12". The
	''' year is written with as many digits as it has.
	''' </summary>
	Function ConvertDateOnly(ByVal InputDate As DateTime) As String Implements IVelviDexDB.ConvertDateOnly

		Try
			Dim monthStr As String

			If InputDate.Month < 10 Then
				monthStr = "0" & InputDate.Month
			Else
				monthStr = InputDate.Month

			End If


			Dim DayStr As String

			If InputDate.Day < 10 Then
				DayStr = "0" & InputDate.Day
			Else
				DayStr = InputDate.Day

			End If

			Return InputDate.Year & "-" & monthStr & "-" & DayStr


		Catch ex As Exception
			Return String.Empty

		End Try

	End Function

	Function EmptyTable(ByVal TableName As String) As Boolean Implements IVelviDexDB.EmptyTable
		' There is no where clause, so every row is deleted while the table itself remains.
		Return ExecuteNonQuery("Delete from " & TableName)
	End Function

	''' <summary>
	''' A plain run returns 1 whatever the number of rows affected, and -1 on any exception. With
	''' returnID, ";select last_insert_rowid()" is appended, and ExecuteScalar returns the rowid,
	''' the first value the combined text produces.
	''' </summary>
	Function ExecuteParameterizedNonQuery(ByVal sql As String, parameters As System.Collections.Generic.Dictionary(Of String, String), ByVal returnID As Boolean) As Long Implements IVelviDexDB.ExecuteParameterizedNonQuery


		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim comm As SQLiteCommand
			If returnID Then
				comm = New SQLiteCommand(sql & ";select last_insert_rowid()", Connection)

			Else
				comm = New SQLiteCommand(sql, Connection)
			End If


			' Keys must match the placeholder names written in sql, such as "@p0"; every value
			' here is bound as a string.
			For Each p As KeyValuePair(Of String, String) In parameters
				comm.Parameters.AddWithValue(p.Key, p.Value)
			Next

			If returnID Then

				Dim result As Integer = comm.ExecuteScalar
				Return result
			Else
				comm.ExecuteNonQuery()
				Return 1
			End If


		Catch ex As Exception
			Return -1
		Finally
			If NeedClose Then

				Connection.Close()
				Connection = Nothing
			End If
		End Try


	End Function

	''' <summary>
	''' Same flow as the String overload, but values keep their own types, so DBNull.Value binds as
	''' SQL NULL; UpdateWithRow sends its values through this overload.
	''' </summary>
	Function ExecuteParameterizedNonQuery(ByVal sql As String, parameters As System.Collections.Generic.Dictionary(Of String, Object), ByVal returnID As Boolean) As Long Implements IVelviDexDB.ExecuteParameterizedNonQuery


		Dim NeedClose As Boolean = False

		Try

			If IsNothing(Connection) Then
				NeedClose = True
				Connection = New SQLiteConnection(ConnectionString)
				Connection.Open()
			End If

			Dim comm As SQLiteCommand
			If returnID Then
				comm = New SQLiteCommand(sql & ";select last_insert_rowid()", Connection)

			Else
				comm = New SQLiteCommand(sql, Connection)
			End If


			For Each p As KeyValuePair(Of String, Object) In parameters
				comm.Parameters.AddWithValue(p.Key, p.Value)
			Next

			If returnID Then

				Dim result As Integer = comm.ExecuteScalar
				Return result
			Else
				comm.ExecuteNonQuery()
				Return 1
			End If


		Catch ex As Exception
			Return -1
		Finally
			If NeedClose Then

				Connection.Close()
				Connection = Nothing
			End If
		End Try


	End Function

End Class
