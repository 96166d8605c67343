' Moves files between disk or memory and a MySQL database, compressing bytes with
' ZetaCompressionLibrary on the way in and decompressing them on the way out. Each call builds a
' connection string from the Settings document-database values, opens its own connection and runs
' SQL supplied by the caller. The StoreFile overloads bind the compressed bytes to ?File and the
' value 0 to ?ID, so the query must use those names. RetrieveFile expects the first column of the
' first row to hold bytes that StoreFile compressed. Failure shows up in the return value rather
' than as a thrown exception.
Imports MySql.Data.MySqlClient

Public Class DBFile
    ''' <summary>
    ''' Inserts a file with the specified path into the MySQL database
    ''' </summary>
    ''' <param name="FilePath">The path to the file</param>
    ''' <param name="Query">The mysql query used to store/update the file</param>
    ''' <returns>bool</returns>
    Function StoreFile(ByVal FilePath As String, ByVal Query As String, TableName As String) As Boolean
        Dim mycmd As New MySqlCommand
        Dim myconn As New MySqlConnection
        myconn.ConnectionString = "Server=" & Settings.DocumentsDBServer & ";Port=" & Settings.DocumentsDBPort & ";Database=" & Settings.DocumentsDBName & ";Uid=" & Settings.DocumentsDBUsername & ";Pwd=" & Settings.DocumentsDBPassword & ";Connect Timeout=60;pooling=true;"
        Try
            Dim file As System.IO.FileStream = New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim fileSize As Long = file.Length
            ' The array bounds run from 0 to fileSize-1, so a 10-byte file gives a 10-element
            ' array and an empty file gives an empty array.
            Dim myData(fileSize - 1) As Byte
            file.Read(myData, 0, fileSize)
            file.Close()
            ' Compressing before binding keeps the stored blob in the form that RetrieveFile's
            ' DecompressBytes expects.
            myData = ZetaCompressionLibrary.CompressionHelper.CompressBytes(myData)
            myconn.Open()
            mycmd.Connection = myconn
            mycmd.CommandText = Query
            ' CommandTimeout is in seconds, so a large blob may run for up to 2000 seconds, far
            ' beyond the 60-second connect timeout.
            mycmd.CommandTimeout = 2000
            mycmd.Parameters.AddWithValue("?File", myData)
            ' ?ID is bound to 0 whatever row is stored, and the query alone decides whether it is
            ' used.
            mycmd.Parameters.AddWithValue("?ID", 0)
            mycmd.ExecuteNonQuery()
            myconn.Close()
            Return True
        Catch ex As Exception
            ' A missing file, a connection error and an SQL error all collapse into False with no
            ' detail.
            Return False
        Finally
            ' Closing again here covers the exception path, and closing a connection that is
            ' already closed does nothing.
            myconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts a file, read into a byte array, into the MySQL database
    ''' </summary>
    ''' <param name="File">The contents of the file</param>
    ''' <param name="Query">The mysql query used to store/update the file</param>
    ''' <returns>bool</returns>
    Function StoreFile(ByVal File() As Byte, ByVal Query As String, TableName As String) As Boolean
        Dim mycmd As New MySqlCommand
        Dim myconn As New MySqlConnection
        myconn.ConnectionString = "Server=" & Settings.DocumentsDBServer & ";Port=" & Settings.DocumentsDBPort & ";Database=" & Settings.DocumentsDBName & ";Uid=" & Settings.DocumentsDBUsername & ";Pwd=" & Settings.DocumentsDBPassword & ";Connect Timeout=60;pooling=true;"
        Try
            ' Works like the path overload, but the caller's bytes are compressed directly and no
            ' file is read.
            Dim myData() As Byte = ZetaCompressionLibrary.CompressionHelper.CompressBytes(File)
            myconn.Open()
            mycmd.Connection = myconn
            mycmd.CommandText = Query
            mycmd.CommandTimeout = 2000
            mycmd.Parameters.AddWithValue("?File", myData)
            mycmd.Parameters.AddWithValue("?ID", 0)
            mycmd.ExecuteNonQuery()
            myconn.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            myconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a file from the MySQL database and stores it
    ''' in a file on the client machine
    ''' </summary>
    ''' <returns>boolean</returns>
    Function RetrieveFile(ByVal NewFilePath As String, ByVal Query As String) As Boolean
        Dim myConn As New MySqlConnection
        Try
            Dim mycmd As New MySqlCommand
            myConn.ConnectionString = "Server=" & Settings.DocumentsDBServer & ";Port=" & Settings.DocumentsDBPort & ";Database=" & Settings.DocumentsDBName & ";Uid=" & Settings.DocumentsDBUsername & ";Pwd=" & Settings.DocumentsDBPassword & ";Connect Timeout=60;pooling=true;"
            myConn.Open()
            mycmd.Connection = myConn
            mycmd.CommandText = Query
            mycmd.CommandTimeout = 2000
            ' ExecuteScalar returns the first column of the first row, and it is late-bound into
            ' Byte(). A DBNull value fails that conversion and goes to Catch.
            Dim RowData() As Byte = mycmd.ExecuteScalar()
            ' The connection is released before decompressing, so it is not held during disk I/O.
            myConn.Close()
            RowData = ZetaCompressionLibrary.CompressionHelper.DecompressBytes(RowData)
            ' FileMode.Create replaces any existing file at NewFilePath.
            Dim file As System.IO.FileStream = New System.IO.FileStream(NewFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            file.Write(RowData, 0, RowData.Length)
            file.Close()
            Return True
        Catch ex As Exception
            ' The Integer from GetDebugMode matches reportError because that member's underlying
            ' value is 1.
            If CodeConstructionTools.GetDebugMode = CodeConstructionTools.DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "blob.RetrieveFile: System was unable to complete the operation", "ERROR IN blob.RetrieveFile" & ex.StackTrace)
            End If
            Return False
        Finally
            myConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a file from the MySQL database
    ''' </summary>
    ''' <returns>byte array (NULL if failed)</returns>
    Function RetrieveFile(ByVal Query As String) As Byte()
        Dim myConn As New MySqlConnection
        Try
            Dim mycmd As New MySqlCommand
            myConn.ConnectionString = "Server=" & Settings.DocumentsDBServer & ";Port=" & Settings.DocumentsDBPort & ";Database=" & Settings.DocumentsDBName & ";Uid=" & Settings.DocumentsDBUsername & ";Pwd=" & Settings.DocumentsDBPassword & ";Connect Timeout=60;pooling=true;"
            myConn.Open()
            mycmd.Connection = myConn
            mycmd.CommandText = Query
            mycmd.CommandTimeout = 2000
            Dim RowData() As Byte = mycmd.ExecuteScalar()
            myConn.Close()
            RowData = ZetaCompressionLibrary.CompressionHelper.DecompressBytes(RowData)
            Return RowData
        Catch ex As Exception
            ' Nothing signals any failure, so callers must test for it before using the bytes.
            Return Nothing
        Finally
            myConn.Close()
        End Try
    End Function
End Class
