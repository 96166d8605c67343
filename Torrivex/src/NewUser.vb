Public Class NewUser
    Public UserID As Long
    Public Index As Long
    Public Archived As Integer = 0
    Public ListOfChangesToEnact As New List(Of String)
    Public justCreated As Boolean = True

    Public Sub Commit()
        ' The insert runs once. Later Commits reuse the UserID it returned.
        If justCreated Then
            Dim insertcmd As String = "INSERT INTO tbLogin_Users (FirstName, LastName, Password, UserCategoryID, Supervisor, Archived) VALUES ('New', 'User', '', 1, 0, " & Archived & ")"
            'When you serialize a list, it shares the same unique identifies, therefore we are just creating a new one a this point.
            UserID = cnnServerConnection.InsertWithNewKey(insertcmd)
            justCreated = False
        End If

        ' Each queued command must be a statement that can take the appended "Where UserID = ..."
        ' clause.
        If ListOfChangesToEnact.Count > 0 Then
            For Each command As String In ListOfChangesToEnact
                cnnServerConnection.ExecuteNonQuery(command & " Where UserID = " & UserID)
            Next
            ' Cleared so that the next Commit does not run these commands again.
            ListOfChangesToEnact.Clear()
        End If

    End Sub


End Class
