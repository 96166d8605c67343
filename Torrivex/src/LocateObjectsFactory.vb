' Moves single database records between tables and Collections of text values keyed by column
' name, and builds keyed Collections of child LocateObject instances. Each field loader takes one
' row and stores every column as a string under its column name, plus an UPDATED flag set to
' False. The row comes from a query through the shared cnn connection or an optional IVelviDexDB,
' or from a DataTable, DataSet or DataRow the caller already holds. UpdateFieldColectionFromTable
' and UpdateFieldColectionFromSQL re-read the record only to learn its columns and types, then
' UpdateFieldCollection writes the stored strings back as one parameterized UPDATE. The
' sub-collection loaders make one object per child row, key it by the child ID, and
' UpdateSubCollection later calls Update on each object; a preloaded DataSet must keep its tables
' at the fixed positions each loader reads.
Imports VelviDex
''' <summary>
''' All members are Shared, so the class keeps no state of its own and works through the connections
''' cnn and cnnDocConnection declared outside it.
''' </summary>
Public Class LocateObjectsFactory
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadFieldColectionFromTable(ByVal ID As Integer, ByVal TableName As String, ByVal KeyName As String, ByVal fields As Collection) As Boolean

        ' Queries TableName for the row whose KeyName column equals ID and copies that row into
        ' fields. ID is appended unquoted, so for TableName T, KeyName PrimaryID and ID 42 the
        ' query is select * from T where PrimaryID=42.
        Dim dt As DataTable
        Dim valuestr As String
        Try
            dt = cnn.SelectTable("select * from " & TableName & " where " & KeyName & "=" & ID, True)
            ' The count is only reported here and execution goes on. With zero rows, Rows(0) below
            ' throws and the catch returns False. With several rows, only the first row is copied.
            If dt.Rows.Count() <> 1 Then
                MsgBox("duplicate entry for primary key error")
            End If
            For Each col As DataColumn In dt.Columns
                ' DBNull becomes an empty string, so every column entry is text.
                ' UpdateFieldCollection later writes an empty value in a non-text column back as
                ' NULL.
                If IsDBNull(dt.Rows(0).Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    ' The value is converted to String implicitly, so a Boolean is stored as True
                    ' or False and a date in its default text form. UpdateFieldCollection turns
                    ' both back before writing.
                    valuestr = dt.Rows(0).Item(col.ColumnName)
                End If
                ' Collection.Add throws if the column name is already a key, and Collection keys
                ' compare without regard to case. The collection passed in must therefore be free
                ' of these names, which in practice means empty.
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory.LoadFieldColectionFromTable: Error Looking up record for given ID " & ID & " in table " & TableName & " with key " & KeyName & vbCrLf & "System was unable to complete the operation", "ERROR IN LocateObjectFactory.LoadFieldColectionFromTable")
            End If
            ' fields is passed ByVal, so this clears only the local reference. The caller's
            ' collection keeps any entries added before the failure.
            fields = Nothing
            Return False
        Finally

        End Try

    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadFieldColectionFromTable2(ByVal data As DataTable, ByVal rownum As Integer, ByVal TableName As String, ByVal KeyName As String, ByVal fields As Collection) As Boolean

        Dim valuestr As String
        Try

            ' Does the same copy as LoadFieldColectionFromTable, but from a DataTable the caller
            ' already holds, so no query runs and no row count is checked. TableName and KeyName
            ' appear only in the error report.
            For Each col As DataColumn In data.Columns
                ' rownum is a 0-based index into data.Rows. An index outside the rows throws, and
                ' the catch returns False.
                If IsDBNull(data.Rows(rownum).Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    valuestr = data.Rows(rownum).Item(col.ColumnName)
                End If
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory.LoadFieldColectionFromTable: Error Looking up record for given ID  in table " & TableName & " with key " & KeyName & vbCrLf & "System was unable to complete the operation", "ERROR IN LocateObjectFactory.LoadFieldColectionFromTable")
            End If
            fields = Nothing
            Return False
        Finally

        End Try

    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadFieldColectionFromSQL2(ByVal data As DataTable, ByVal rownum As Integer, ByVal tablename As String, ByVal KeyName As String, ByVal fields As Collection) As Boolean

        Dim valuestr As String
        Try

            ' Copies row rownum of data exactly as LoadFieldColectionFromTable2 does. tablename
            ' and KeyName are used only in the error text.
            For Each col As DataColumn In data.Columns
                If IsDBNull(data.Rows(rownum).Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    valuestr = data.Rows(rownum).Item(col.ColumnName)
                End If
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory.LoadFieldColectionFromTable: Error Looking up record for given ID  in table " & tablename & " with key " & KeyName & vbCrLf & "System was unable to complete the operation", "ERROR IN LocateObjectFactory.LoadFieldColectionFromTable")
            End If
            fields = Nothing
            Return False
        Finally

        End Try

    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadFieldColectionFromSQL2(ByVal data As DataTable, ByVal rownum As Integer, ByVal KeyName As String, ByVal fields As Collection, Optional ByRef DBconnection As IVelviDexDB = Nothing) As Boolean
        Dim valuestr As String
        Try

            ' A call with four arguments resolves to this overload, because the other
            ' LoadFieldColectionFromSQL2 needs five. The copy itself is the same as above.
            For Each col As DataColumn In data.Columns
                If IsDBNull(data.Rows(rownum).Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    valuestr = data.Rows(rownum).Item(col.ColumnName)
                End If
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, ": Error Looking up record for given ID  from SQL Command  with key " & KeyName & vbCrLf, "ERROR IN locateobjectsfactory.LoadFieldColectionFromSQL")
            End If
            fields = Nothing
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Copies a DataRow the caller already holds, reading the column list from the row's own table.
    ''' It adds the same UPDATED flag as the other loaders.
    ''' </summary>
    Public Shared Function LoadFieldColectionFromSQL3(ByVal Row As DataRow, ByVal rownum As Integer, ByVal KeyName As String, ByVal fields As Collection, Optional ByRef DBconnection As IVelviDexDB = Nothing) As Boolean

        Dim valuestr As String
        Try

            For Each col As DataColumn In Row.Table.Columns
                ' Reading a deleted row by column name throws, and the catch then returns False
                ' with fields partly filled.
                If IsDBNull(Row.Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    valuestr = Row.Item(col.ColumnName)
                End If
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, ": Error Looking up record for given ID  from SQL Command  with key " & KeyName & vbCrLf, "ERROR IN locateobjectsfactory.LoadFieldColectionFromSQL")
            End If
            fields = Nothing
            Return False
        Finally

        End Try

    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadFieldColectionFromSQL(ByVal ID As Integer, ByVal SQLCommand As String, ByVal KeyName As String, ByVal fields As Collection, Optional ByRef DBconnection As IVelviDexDB = Nothing, Optional ByRef ds As DataSet = Nothing) As Boolean

        ' Works like LoadFieldColectionFromTable, except that the caller supplies the select
        ' clause. The source can be cnn, a given IVelviDexDB, or a DataSet that was filled
        ' earlier.
        Dim dt As DataTable
        Dim valuestr As String
        Try
            ' A supplied DataSet wins over both connections, and then no query runs. DBconnection
            ' is consulted only when ds is Nothing.
            If ds Is Nothing Then
                If DBconnection Is Nothing Then
                    ' A WHERE clause is appended here, so SQLCommand must not already have one.
                    ' For SQLCommand select * from T, KeyName PrimaryID and ID 7, the text sent is
                    ' select * from T  where PrimaryID=7.
                    dt = cnn.SelectTable(SQLCommand & "  where " & KeyName & "=" & ID, True)
                Else
                    dt = DBconnection.SelectTable(SQLCommand & "  where " & KeyName & "=" & ID, True)
                End If
            Else
                ' With a DataSet, the table is picked by KeyName alone: AssignmentID takes table 0
                ' and any other key takes table 1. ID is not applied there, so that table must
                ' already hold exactly the wanted row.
                If KeyName = "AssignmentID" Then
                    dt = ds.Tables(0)
                Else
                    dt = ds.Tables(1)
                End If
            End If
            ' Unlike LoadFieldColectionFromTable, any count other than one stops the load. The
            ' message shows the count and the full query text, and False is returned with fields
            ' untouched.
            If dt.Rows.Count() <> 1 Then
                MsgBox("duplicate entry for primary key error or no matching records " & dt.Rows.Count & vbCrLf & KeyName & "=" & ID & vbCrLf & SQLCommand & "  where " & KeyName & "=" & ID)
                Return False
            End If
            For Each col As DataColumn In dt.Columns
                If IsDBNull(dt.Rows(0).Item(col.ColumnName)) Then
                    valuestr = ""
                Else
                    valuestr = dt.Rows(0).Item(col.ColumnName)
                End If
                fields.Add(valuestr, col.ColumnName)
            Next
            'add load state
            fields.Add(False, "UPDATED")
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, ": Error Looking up record for given ID " & ID & " from SQL Command " & SQLCommand & " with key " & KeyName & vbCrLf, "ERROR IN locateobjectsfactory.LoadFieldColectionFromSQL")
            End If
            fields = Nothing
            Return False
        Finally

        End Try

    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadSubCollection(ByVal ID As Integer, ByVal TableName As String, ByVal ParentKeyName As String, ByVal ChildKeyName As String, ByVal ClassName As String, ByRef SubCollection As Collection, Optional ByRef DBconnection As IVelviDexDB = Nothing, Optional ByRef ds As DataSet = Nothing) As Boolean

        Try
            ' Only the child key column is selected, and each child then loads its own full
            ' record. For TableName T, ParentKeyName PrimaryID, ChildKeyName BillingID and ID 5,
            ' the query is select BillingID from T where PrimaryID=5.
            Dim sqlcmd As String = "select " & ChildKeyName & " from " & TableName & " where " & ParentKeyName & "=" & ID
            Dim dt As DataTable
            If ds Is Nothing Then
                If DBconnection Is Nothing Then
                    dt = cnn.SelectTable(sqlcmd, True)
                Else
                    dt = DBconnection.SelectTable(sqlcmd, True)
                End If
            Else
                ' A preloaded DataSet must carry the child-key rows as table 6. ID and the query
                ' text are not applied in that case.
                dt = ds.Tables(6)
            End If
            ' cnnDocConnection is opened once and kept open for all the LoadRecord calls. The
            ' Finally closes it even when a child fails, and the exception still reaches the outer
            ' catch.
            cnnDocConnection.ManualOpen()
            Try
                For Each r As DataRow In dt.Rows
                    ' An unknown ClassName yields Nothing, so the LoadRecord call throws and the
                    ' outer catch returns False after CreateLocateObject has shown its message.
                    Dim obj As LocateObject = CreateLocateObject(ClassName)
                    obj.LoadRecord(CInt(r.Item(ChildKeyName)))
                    ' The key is the child ID converted to text, and a duplicate ID throws. Look
                    ' items up with the ID as a String, because Collection.Item treats an Integer
                    ' argument as a 1-based position.
                    SubCollection.Add(obj, r.Item(ChildKeyName))
                Next
            Finally
                cnnDocConnection.ManualClose()
            End Try
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory: Error Looking up record for given key number " & ID & " with parentKey " & ParentKeyName & " and ChildKey " & ChildKeyName & " from table " & TableName & " to put in a sub collection of " & ClassName & " objects", "ERROR LOADING DATA")
            End If
            Return False
        End Try
    End Function

    Public Shared Function LoadBillingSubCollection(ByVal rows As Array, ByRef SubCollection As Collection, ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList, Optional ByRef DBconnection As IVelviDexDB = Nothing) As Boolean
        Try
            Dim Billing As Billing
            Dim count As Integer
            count = 0
            ' rows must hold DataRow items that have a BillingID column. count is each row's
            ' 0-based position in rows and is passed to LoadRecord3 along with the row.
            For Each r As DataRow In rows
                Billing = New Billing
                Billing.LoadRecord3(r, count)
                ' The same categoryList and subCategoryList are passed to every Billing in the
                ' loop.
                Billing.createUtilityAndCategoryLists(categoryList, subCategoryList)
                SubCollection.Add(Billing, r("BillingID"))
                count = count + 1
            Next
            Return True
        Catch ex As Exception
            ' Errors are swallowed without a report, so False is the only signal. SubCollection
            ' keeps the items added before the failure.
            Return False
        End Try
    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadCommonDetailsSubCollection(ByVal ID As Integer, ByVal TableName As String, ByVal ParentKeyName As String, ByVal ChildKeyName As String, ByVal ClassName As String, ByRef SubCollection As Collection, ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList, Optional ByRef DBconnection As IVelviDexDB = Nothing, Optional ByRef ds As DataSet = Nothing) As Boolean

        Try
            ' The joins attach each common-detail value to its field definition, category title
            ' and field type description. Rows are ordered by category ID and then by field order,
            ' which is the order the items are added. ChildKeyName must be one of the aliases
            ' selected here, such as CommonDetailID, because it is read from each row as the key.
            Dim sqlcmd As String = "SELECT tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID as PrimaryDetailsFieldID, tbAdmin_PrimaryDetailsCategories.Title as Title, " &
                                   "tbCompletions_CommonDetails.CommonDetailID as CommonDetailID, tbAdmin_PrimaryDetailFields.DisplayText as Text, " &
                                   "tbAdmin_PrimaryDetailFields.XSDFieldName as XSDFieldName, tbCompletions_CommonDetails.FieldValue as FieldValue, " &
                                   "tbAdmin_ReportFieldCategories.Description as Description " &
                                   "FROM tbAdmin_ReportFieldCategories inner join tbAdmin_PrimaryDetailFields " &
                                   "on tbAdmin_ReportFieldCategories.FieldTypeID = tbAdmin_PrimaryDetailFields.FieldTypeID inner join " &
                                   "tbAdmin_PrimaryDetailsCategories on tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = " &
                                   "tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID inner join tbCompletions_CommonDetails on " &
                                   "tbCompletions_CommonDetails.CommonDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID where " &
                                   "tbCompletions_CommonDetails." & ParentKeyName & "=" & ID & " Order by tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID, tbAdmin_PrimaryDetailFields.FieldOrder ASC"
            Dim dt As DataTable = Nothing
            If ds Is Nothing Then
                If DBconnection Is Nothing Then
                    dt = cnn.SelectTable(sqlcmd, True)
                Else
                    dt = DBconnection.SelectTable(sqlcmd, True)
                End If
            Else
                ' A preloaded DataSet must carry this same result as table 3.
                dt = ds.Tables(3)
            End If

            Dim detail As CommonDetail
            Dim count As Integer
            count = 0
            ' count tracks the index of r in dt.Rows, because For Each visits rows in index order.
            ' LoadRecord2 receives the whole table and that index, not the row itself.
            For Each r As DataRow In dt.Rows
                detail = New CommonDetail
                detail.LoadRecord2(dt, count)
                detail.createUtilityAndCategoryLists(categoryList, subCategoryList)
                SubCollection.Add(detail, r.Item(ChildKeyName))
                count = count + 1
            Next
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory: Error Looking up record for given key number " & ID & " with parentKey " & ParentKeyName & " and ChildKey " & ChildKeyName & " from table " & TableName & " to put in a sub collection of " & ClassName & " objects", "ERROR LOADING DATA")
            End If
            Return False
        End Try
    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadPrimaryDetailsSubCollection(ByVal ID As Integer, ByVal TableName As String, ByVal ParentKeyName As String, ByVal ChildKeyName As String, ByVal ClassName As String, ByRef SubCollection As Collection, ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList, Optional ByRef DBconnection As IVelviDexDB = Nothing, Optional ByRef ds As DataSet = Nothing) As Boolean

        Try
            ' This mirrors the common-details query but reads primary-detail values and also
            ' brings the utility name and field order. Distinct removes rows that are identical in
            ' every selected column.
            Dim sqlcmd As String = "SELECT Distinct tbAdmin_Utilities.UtilityName as UtilityDesc, " &
                                    "tbAdmin_PrimaryDetailsCategories.Title as Title, tbAdmin_PrimaryDetailFields.FieldOrder as FieldOrder," &
                                    " tbAdmin_PrimaryDetailFields.DisplayText as Text, tbAdmin_PrimaryDetailFields.XSDFieldName as XSDFieldName," &
                                    " tbCompletions_PrimaryDetails.FieldValue as FieldValue, tbAdmin_ReportFieldCategories.Description as Description," &
                                    " tbCompletions_PrimaryDetails.PrimaryDetailID as PrimaryDetailID, tbCompletions_PrimaryDetails.PrimaryDetailsFieldID as PrimaryDetailsFieldID" &
                                    " FROM tbAdmin_Utilities  INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_Utilities.UtilityType = tbAdmin_PrimaryDetailsCategories.UtilityType " &
                                    "INNER JOIN tbAdmin_PrimaryDetailFields ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID " &
                                    "INNER JOIN tbCompletions_PrimaryDetails ON tbCompletions_PrimaryDetails.PrimaryDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID " &
                                    "INNER JOIN tbAdmin_ReportFieldCategories ON tbAdmin_ReportFieldCategories.FieldTypeID = tbAdmin_PrimaryDetailFields.FieldTypeID " &
                                    "where tbCompletions_PrimaryDetails." & ParentKeyName & "=" & ID & " Order by tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID, tbAdmin_PrimaryDetailFields.FieldOrder ASC"
            Dim dt As DataTable = Nothing
            If ds Is Nothing Then
                If DBconnection Is Nothing Then
                    dt = cnn.SelectTable(sqlcmd, True)
                Else
                    dt = DBconnection.SelectTable(sqlcmd, True)
                End If
            Else
                ' A preloaded DataSet must carry this same result as table 2.
                dt = ds.Tables(2)
            End If

            Dim detail As PrimaryDetail
            Dim count As Integer
            count = 0
            For Each r As DataRow In dt.Rows
                detail = New PrimaryDetail
                detail.LoadRecord2(dt, count)
                detail.createUtilityAndCategoryLists(categoryList, subCategoryList)
                ' ChildKeyName must be a selected alias, such as PrimaryDetailID, for this key
                ' lookup to succeed.
                SubCollection.Add(detail, r.Item(ChildKeyName))
                count = count + 1
            Next
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory: Error Looking up record for given key number " & ID & " with parentKey " & ParentKeyName & " and ChildKey " & ChildKeyName & " from table " & TableName & " to put in a sub collection of " & ClassName & " objects", "ERROR LOADING DATA")
            End If
            Return False
        End Try
    End Function
    'Given a table find the record for an ID, then using the RecordFields construct a matching collection of 
    'Data fields, it is assumed that ID is the primary key to the table
    Public Shared Function LoadAuxiliaryDetailsSubCollection(ByVal ID As Integer, ByVal TableName As String, ByVal ParentKeyName As String, ByVal ChildKeyName As String, ByVal ClassName As String, ByRef SubCollection As Collection, ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList, Optional ByRef DBconnection As IVelviDexDB = Nothing, Optional ByRef ds As DataSet = Nothing) As Boolean

        Try
            ' Two queries run here: the auxiliary-detail rows of the parent from TableName, and
            ' every billing row joined to its auxiliary detail, utility and billing category. The
            ' second query filters on tbCompletions_Primary.PrimaryID whatever ParentKeyName is,
            ' so ID must be a PrimaryID. Rows with bFieldRemoved set are left out.
            Dim sqlcmd As String = "select * from " & TableName & " where " & ParentKeyName & "=" & ID
            Dim sqlcmd2 As String = "SELECT * FROM  `tbCompletions_AuxiliaryDetails`  INNER JOIN tbCompletions_Primary ON tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID " &
                                    "INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID " &
                                    "INNER JOIN tbAdmin_Utilities ON  tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID " &
                                    "INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID =tbAdmin_UtilityBillingCategories.UtilityBillingCatID " &
                                    "WHERE tbCompletions_Primary.PrimaryID =" & ID & " and bFieldRemoved=0"
            Dim dt As DataTable
            Dim dt2 As DataTable
            If ds Is Nothing Then
                If DBconnection Is Nothing Then
                    dt = cnn.SelectTable(sqlcmd, True)
                    dt2 = cnn.SelectTable(sqlcmd2, True)
                Else
                    dt = DBconnection.SelectTable(sqlcmd, True)
                    dt2 = DBconnection.SelectTable(sqlcmd2, True)
                End If
            Else
                ' With a DataSet, table 4 stands in for the detail rows and table 5 for the joined
                ' billing rows.
                dt = ds.Tables(4)
                dt2 = ds.Tables(5)
            End If

            Dim detail As AuxiliaryDetail
            Dim count As Integer
            count = 0
            For Each r As DataRow In dt.Rows
                detail = New AuxiliaryDetail
                ' dt2.Select picks this detail's billing rows in memory, sorted by FieldOrder; for
                ' a detail with ID 9 the filter is AuxiliaryDetailID=9. The category lists go
                ' straight to LoadRecord3 here instead of through createUtilityAndCategoryLists.
                detail.LoadRecord3(CInt(r.Item(ChildKeyName)), dt, count, dt2.Select("AuxiliaryDetailID=" & r.Item(ChildKeyName), "FieldOrder ASC"), categoryList, subCategoryList)
                SubCollection.Add(detail, r.Item(ChildKeyName))
                count = count + 1
            Next
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "LocateObjectFactory: Error Looking up record for given key number " & ID & " with parentKey " & ParentKeyName & " and ChildKey " & ChildKeyName & " from table " & TableName & " to put in a sub collection of " & ClassName & " objects", "ERROR LOADING DATA")
            End If
            Return False
        End Try
    End Function
    'For an object that has a datafield collection, stated by KeyName and a tablename, update the record with the associated 
    'record in the data feilds in the datasource thru the table, square peg round holes here
    'This not only assigns the basic parameters, but also returns the state of the object KeyVal
    Public Shared Function UpdateFieldColectionFromTable(ByVal TableName As String, ByVal KeyName As String, ByVal fields As Collection) As Boolean
        Try
            ' The record is read only so that UpdateFieldCollection knows the table's columns and
            ' their types. The key value is taken from fields, so fields must hold KeyName.
            Dim data As DataTable = cnn.SelectTable("select * from " & TableName & " where " & KeyName & "=" & fields.Item(KeyName), True)
            ' If an exception occurs, the return value is never assigned, so the function returns
            ' False after the two messages.
            UpdateFieldColectionFromTable = UpdateFieldCollection(data, TableName, KeyName, fields)
        Catch ex As Exception
            MsgBox("Error updating a field collection " & TableName & " " & KeyName & vbCrLf & Err.Description)
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function
    'For an object that has a datafield collection, stated by KeyName and the SQL command that generated the record, 
    'update the record with the associated  record in the data feilds in the datasource thru the table, square 
    'peg round holes here
    'This not only assigns the basic parameters, but also returns the state of the object KeyVal
    Public Shared Function UpdateFieldColectionFromSQL(ByVal SQLCommand As String, ByVal TableName As String, ByVal KeyName As String, ByVal fields As Collection) As Boolean
        Try
            ' As in LoadFieldColectionFromSQL, SQLCommand must not already contain a WHERE clause.
            ' TableName is passed separately and names the table the UPDATE is written to.
            Dim data As DataTable = cnn.SelectTable(SQLCommand & "  where " & KeyName & "=" & fields.Item(KeyName), True)
            UpdateFieldColectionFromSQL = UpdateFieldCollection(data, TableName, KeyName, fields)
        Catch ex As Exception
            MsgBox("Error updating a field collection " & SQLCommand & " " & KeyName & vbCrLf & Err.Description)
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Function
    'for an opened object in which a field collection has been created, loads the fields into the table
    'specified
    Private Shared Function UpdateFieldCollection(ByVal data As DataTable, ByVal TableName As String, ByVal PrimaryKeyName As String, ByVal fields As Collection) As Boolean
        ' Builds one UPDATE covering every column of data except the key. For columns ID, Name and
        ' Active with key ID, it becomes Update T set Name=@Name,Active=@Active where ID=@ID, with
        ' the values bound through params.
        Dim sqlstr As String = "Update " & TableName & " set "
        Try
            Dim params As New Dictionary(Of String, String)
            For Each col As DataColumn In data.Columns
                Dim colname As String = col.ColumnName()
                Select Case colname
                    ' The key column falls into this empty case, so it never appears in the SET
                    ' list, only in the WHERE.
                    Case PrimaryKeyName
                    Case Else
                        ' Every column of the table must have a key in fields. A missing key makes
                        ' the Collection throw, and the whole update is abandoned. Extra keys such
                        ' as UPDATED are ignored because only table columns are visited.
                        ' A blank value in a non-text column is how the loaders store NULL, so it
                        ' is written as Nothing.
                        If IsDBNull(fields(colname)) OrElse (col.DataType IsNot GetType(String) AndAlso fields(colname).ToString = String.Empty) Then
                            sqlstr = sqlstr & colname & "=@" & colname & ","
                            params.Add("@" & colname, Nothing)
                        Else
                            ' DateTime columns are matched by type name. A blank value was already
                            ' caught above, so the Trim test only adds whitespace-only text to the
                            ' NULL case. Any other text goes through CDate and
                            ' cnn.ConvertDateAndTime.
                            If col.DataType.ToString = "System.DateTime" Then
                                If Trim(fields(col.ColumnName)) = String.Empty Then
                                    sqlstr = sqlstr & colname & "=@" & colname & ","
                                    params.Add("@" & colname, Nothing)
                                Else
                                    sqlstr = sqlstr & colname & "=@" & colname & ","
                                    params.Add("@" & colname, cnn.ConvertDateAndTime(CDate(fields(col.ColumnName))))
                                End If
                            Else
                                Dim str As String = fields(colname).ToString
                                ' A non-date value that reads exactly True or False, which is how
                                ' the loaders store Booleans, is sent as 1 or 0. str is a String,
                                ' so it holds the digit as text.
                                If fields(colname) = "True" Then
                                    str = 1
                                ElseIf fields(colname) = "False" Then
                                    str = 0
                                End If

                                sqlstr = sqlstr & colname & "=@" & colname & ","
                                params.Add("@" & colname, str)
                            End If
                        End If
                End Select
            Next
            ' Substring drops the comma left after the last SET entry before the WHERE is
            ' appended.
            sqlstr = sqlstr.Substring(0, sqlstr.Length() - 1) & " where " & PrimaryKeyName & "=@" & PrimaryKeyName
            ' The key value is bound as text taken from fields. If fields lacks the key, the
            ' lookup throws and False is returned.
            params.Add("@" & PrimaryKeyName, fields(PrimaryKeyName).ToString)
            Dim retval As Long = cnn.ExecuteParameterizedNonQuery(sqlstr, params, False)
            ' A result of -1 is treated as failure and rethrown with the SQL text, so the catch
            ' reports it and returns False.
            If retval = -1 Then
                Throw New Exception(sqlstr)
            End If
            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "locateObjectFactory.UpdateFieldCollection : Error updating a field collection with " & PrimaryKeyName & " TableName " & TableName & "System was unable to complete the operation", "ERROR IN locateObjectFactory.UpdateFieldCollection")
            End If
            Return False
        End Try
    End Function

    Public Shared Function UpdateSubCollection(ByRef SubCollection As Collection) As Boolean
        Try
            ' A Nothing collection counts as success. Every item must be a LocateObject or the For
            ' Each cast throws. Items update in insertion order, and the first failure stops the
            ' rest, shows the message, and returns False because the result is never assigned.
            If SubCollection Is Nothing Then Return True
            For Each obj As LocateObject In SubCollection
                obj.Update()
            Next
            Return True
        Catch ex As Exception
            MsgBox("Error updating subCollection " & vbCrLf & Err.Description)
        End Try

    End Function

    Public Shared Function UpdateSubCollection(ByRef SubCollection As Array) As Boolean
        Try
            ' This is the Array form of the method above and follows the same rules: Nothing
            ' succeeds, and the first failing item stops the loop and yields False.
            If SubCollection Is Nothing Then Return True
            For Each obj As LocateObject In SubCollection
                obj.Update()
            Next
            Return True
        Catch ex As Exception
            MsgBox("Error updating subCollection " & vbCrLf & Err.Description)
        End Try

    End Function
    Private Shared Function CreateLocateObject(ByVal ClassName As String) As LocateObject
        ' Turns the ClassName given to LoadSubCollection, its only caller in this class, into a
        ' new empty object that the caller then loads itself.
        Select Case ClassName
            Case "PrimaryDetail"
                Return New PrimaryDetail()

            Case "Billing"
                Return New Billing()

            Case "CommonDetail"
                Return New CommonDetail()

            Case "AuxiliaryDetail"
                Return New AuxiliaryDetail()

            Case "Primary"
                Return New Primary()

            Case "SupplementalDocument"
                Return New SupplementalDocument()

            Case "AssignmentDrawings"
                Return New AssignmentDrawings()

            Case "Assignment"
                Return New Assignment()

            ' DrawingLocatingFor is the one name that differs from its class: it creates an
            ' AssignmentDrawingsLocatingFor, while every other case uses the class's own name.
            Case "DrawingLocatingFor"
                Return New AssignmentDrawingsLocatingFor()
            Case Else
                ' Any unlisted name shows this message and returns Nothing to the caller.
                MsgBox("cannot create object " & ClassName)
                Return Nothing
        End Select
    End Function

End Class
