''' <summary>
''' An LAC area (LACAreas row): the report column it fills and the ids of the utilities that belong to it
''' (LACAreaUtilities).
''' </summary>
Public Class LACArea
    Public ReadOnly LACAreaID As Integer
    Public ReadOnly ColName As String
    Public ReadOnly Utilities As New List(Of String)

    Public Sub New(ByVal LACAreaID As Integer, ByVal ColName As String)
        Me.LACAreaID = LACAreaID
        Me.ColName = ColName
        Dim ds As DataSet = MySql.Data.MySqlClient.MySqlHelper.ExecuteDataset(ServerConnectionString,
            "select UtilityID from LACAreaUtilities where LACAreaID = @id", New MySql.Data.MySqlClient.MySqlParameter("@id", LACAreaID))
        For Each row As DataRow In ds.Tables(0).Rows
            Utilities.Add(CStr(row("UtilityID")))
        Next
    End Sub
End Class
