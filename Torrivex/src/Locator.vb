''' <summary>
''' A locator (a tbLogin_Users row): its id and "First Last" name.
''' </summary>
Public Class Locator
    Public ReadOnly ID As Integer
    Public ReadOnly Active As Boolean = True
    Private _name As String

    Public Sub New(ByVal row As DataRow, ByVal active As Boolean)
        ID = CInt(row("UserID"))
        _name = row("FirstName") & " " & row("LastName")
        Me.Active = active
    End Sub

    Public Sub New(ByVal id As Long)
        Me.ID = CInt(id)
    End Sub

    Public ReadOnly Property Name As String
        Get
            If _name Is Nothing AndAlso ID <> 0 Then
                _name = CStr(MySql.Data.MySqlClient.MySqlHelper.ExecuteScalar(ServerConnectionString,
                    "select concat(FirstName, ' ', LastName) from tbLogin_Users where UserID = @id",
                    New MySql.Data.MySqlClient.MySqlParameter("@id", ID)))
            End If
            Return If(_name, String.Empty)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
