''' <summary>
''' Describes the database access the program relies on, which SQLiteDB implements over SQLite.
''' ManualOpen and ManualClose bracket a span of calls that share one connection. When
''' CreateTransaction is True, that span also shares one transaction, committed on close; outside
''' such a span each call manages its own connection. Queries come back either as a DBResult,
''' carrying a result and a success flag, or as a plain DataTable or Object. Writes report Boolean
''' success or a Long, which in SQLiteDB is a new row id or -1 on failure. Row-based members build
''' statements from a DataRow's columns, and the two Convert members give the text forms used for
''' dates.
''' </summary>
Public Interface IVelviDexDB
	Property ConnectionString() As String
	Function ManualOpen(Optional ByVal CreateTransaction As Boolean = False) As Boolean
	Function ManualClose() As Boolean
	Function ExecuteNonQuery(ByVal SQL As String) As Boolean
	Function ExecuteParameterizedNonQuery(ByVal sql As String, ByVal parameters As Dictionary(Of String, String), ByVal returnID As Boolean) As Long
	Function ExecuteParameterizedNonQuery(ByVal sql As String, ByVal parameters As Dictionary(Of String, Object), ByVal returnID As Boolean) As Long
	Function SelectScalar(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional ByVal silent As Boolean = False) As DBResult
	Function SelectScalar(ByVal Table As String, ByVal Column As String, ByVal WhereClause As String) As Object
	Function SelectTableWithoutLimit(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional ByVal silent As Boolean = False) As DBResult
	Function SelectTable(ByVal SelectSQL As String, Optional ByVal newAttempt As Boolean = True, Optional ByVal silent As Boolean = False) As DBResult
	Function SelectTable(ByVal Table As String, ByVal WhereCaluse As String) As DataTable
	Function SelectTableOrdered(ByVal SelectSQL As String, ByVal OrderByClause As String) As DataTable
	Function InsertWithNewKey(ByVal InsertSQL As String) As Long
	Function InsertRowWIthKey(ByVal row As DataRow, ByVal Table As String, Optional ByVal IngnoreThisPrimaryKey As String = "") As Long
	Function InsertRow(ByVal row As DataRow, ByVal table As String, Optional ByVal IgnoreThisPrimaryKey As String = "") As Boolean
	Function UpdateWithRow(ByVal row As DataRow, ByVal Table As String, ByVal PrimaryKeyName As String, Optional ByVal IngoreField As String = "") As Boolean
	Function Delete(ByVal table As String, ByVal WhereClause As String) As Boolean
	Function DeleteWithTomb(ByVal table As String, ByVal WhereClause As String) As Boolean
	Function ConvertDateAndTime(ByVal InputDate As DateTime) As String
	Function ConvertDateOnly(ByVal InputDate As DateTime) As String
	Function EmptyTable(ByVal TableName As String) As Boolean
End Interface
