' Wraps rows of completion data as field collections inherited from LocateObject. PrimaryDetail is
' filled from one row of a DataTable already in memory. It exposes its fields to a detail grid and
' to the utility and category grouping lists. SupplementalDocument loads a document record by ID
' through LocateObjectsFactory. Both classes read through GetFieldValue, so a record must be
' loaded into Fields before any getter, ConfigureCell or Update is called. Update writes back only
' the columns named in its SELECT text.
Imports VelviDex
Friend Class PrimaryDetail
    Inherits LocateObject
    Implements IDisplayableOnDetailGrid

    Public ReadOnly Property getValue As String
        Get
            Return GetFieldValue("FieldValue")
        End Get
    End Property
    Public ReadOnly Property getValueXSD As String
        Get
            Return GetFieldValue("XSDFieldName")
        End Get
    End Property
    Public ReadOnly Property getValueDesc As String Implements IDisplayableOnDetailGrid.getValueDesc
        Get
            Return GetFieldValue("Text")
        End Get
    End Property
    Public ReadOnly Property getSubCatTitle As String Implements IDisplayableOnDetailGrid.getSubCatTitle
        Get
            Return GetFieldValue("Title")
        End Get
    End Property
    Public ReadOnly Property getCatTitle As String Implements IDisplayableOnDetailGrid.getCatTitle
        Get
            Return GetFieldValue("UtilityDesc")
        End Get
    End Property

    Public ReadOnly Property getID As String Implements IDisplayableOnDetailGrid.getID
        Get
            Return GetFieldValue("PrimaryDetailID")
        End Get
    End Property

    Public Function ConfigureCell(Optional isInvoicedDisabled As Boolean = False) As System.Windows.Forms.DataGridViewCell Implements IDisplayableOnDetailGrid.ConfigureCell
        Dim rCell As DataGridViewCell
        ' The Description field picks the cell type. The value "CHECKBOX" gives a checkbox, and
        ' every other value gives a text cell showing FieldValue as it stands.
        Select Case GetFieldValue("Description")
            Case "CHECKBOX"
                rCell = New DataGridViewCheckBoxCell(False)
                ' A FieldValue of "0" or "" becomes False and "1" becomes True. Any other value
                ' leaves the checkbox cell's Value unset.
                Select Case GetFieldValue("FieldValue")
                    Case "0", ""
                        rCell.Value = False
                    Case "1"
                        rCell.Value = True
                End Select

            Case Else
                rCell = New DataGridViewTextBoxCell
                rCell.Value = GetFieldValue("FieldValue")
        End Select

        Return rCell
    End Function


    ''' <summary>
    ''' Builds two parallel lists: entry i of categoryList is a utility description, and entry i of
    ''' subCategoryList is an ArrayList of that utility's titles. For example, rows (Gas, Meter),
    ''' (Gas, Pipe) and (Water, Meter) give categoryList [Gas, Water] and subCategoryList [[Meter,
    ''' Pipe], [Meter]].
    ''' </summary>
    Public Sub createUtilityAndCategoryLists(ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList)
        Dim utilityStr As String = GetFieldValue("UtilityDesc")
        Dim categoryStr As String = GetFieldValue("Title")
        Dim index As Integer = categoryList.IndexOf(utilityStr)
        ' A utility seen for the first time gets an empty title list at the same position, which
        ' keeps both lists aligned by index.
        If (index = -1) Then
            categoryList.Add(utilityStr)
            subCategoryList.Add(New ArrayList)
            index = categoryList.IndexOf(utilityStr)
        End If

        ' The element is typed Object, so indexof and add are late-bound calls on the inner
        ' ArrayList. A duplicate title under the same utility is not added again.
        Dim subCatIndex As Integer = subCategoryList(index).indexof(categoryStr)
        If (subCatIndex = -1) Then
            subCategoryList(index).add(categoryStr)
        End If
    End Sub

    Public Overrides Function LoadRecord(ByVal ID As Integer, _
    Optional ByRef data As DataSet = Nothing) As Boolean
        Dim r As Boolean
        Return r
    End Function

    Public Function LoadRecord2(ByVal data As DataTable, i As Integer) As Boolean
        On Error GoTo ERR_HANDLING
        ' Fields is replaced before loading, so no values from a previously loaded row carry over.
        Fields = New Collection

        ' Row i of data is copied into Fields, keyed by the PrimaryDetailID column.
        Return LocateObjectsFactory.LoadFieldColectionFromSQL2(data, i, "tbCompletions_PrimaryDetails.PrimaryDetailID", Fields)
        Exit Function
ERR_HANDLING:
        ' After this message the function ends without an assignment, so it returns False.
        MsgBox("Error Looking up record for given primary detailID" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")

    End Function

    Public Overrides Function Update() As Boolean
        ' The write-back runs only when the UPDATED field converts to True. Otherwise the record
        ' counts as saved and no database call is made.
        If CBool(GetFieldValue("UPDATED")) Then
            ' Only PrimaryDetailID and FieldValue are in the SELECT, so only FieldValue can be
            ' written back to the table.
            Return LocateObjectsFactory.UpdateFieldColectionFromSQL(" Select tbCompletions_PrimaryDetails.PrimaryDetailID,  tbCompletions_PrimaryDetails.FieldValue from tbCompletions_PrimaryDetails ", "tbCompletions_PrimaryDetails", "PrimaryDetailID", Fields)
        Else
            Return True
        End If
    End Function

End Class 'PrimaryDetail

Friend Class SupplementalDocument
    Inherits LocateObject
    Public Overrides Function LoadRecord(ByVal ID As Integer, _
    Optional ByRef data As DataSet = Nothing) As Boolean
        Try
            Fields = New Collection
            ' Both branches run the same query. Locator users use the factory's default
            ' connection, and all other users pass cnnDocConnection.
            If UserCategoryID = guUserCategory.Locator Then
                LocateObjectsFactory.LoadFieldColectionFromSQL(ID, "SELECT " & _
                "  tbCompletions_Documents.DocumentID," & _
                " tbCompletions_Documents.CreationDate, " & _
                " tbCompletions_Documents.Description," & _
                " tbCompletions_Documents.FileName, " & _
                " tbCompletions_Documents.DocumentTypeID," & _
                " tbCompletions_Documents.isSendable" & _
                " FROM tbCompletions_Documents", "DocumentID", Fields)

            Else
                LocateObjectsFactory.LoadFieldColectionFromSQL(ID, "SELECT " & _
                "  tbCompletions_Documents.DocumentID," & _
                " tbCompletions_Documents.CreationDate, " & _
                " tbCompletions_Documents.Description," & _
                " tbCompletions_Documents.FileName, " & _
                " tbCompletions_Documents.DocumentTypeID," & _
                " tbCompletions_Documents.isSendable" & _
                " FROM tbCompletions_Documents", "DocumentID", Fields, cnnDocConnection)

            End If
            Return True
        Catch ex As Exception
            ' The error is reported only in reportError debug mode. In every other mode the
            ' failure shows only as the False result.
            If CodeConstructionTools.GetDebugMode = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "SupplementalDocument.LoadRecord: System was unable to complete the operation", "ERROR IN SupplementalDocument.LoadRecord")
            End If

            Return False
        Finally
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        On Error GoTo ERR_HANDLING

        If CBool(GetFieldValue("UPDATED")) Then
            ' Writes back the six document columns, matched on DocumentID.
            Return LocateObjectsFactory.UpdateFieldColectionFromSQL(" Select tbCompletions_Documents.DocumentID, tbCompletions_Documents.CreationDate, tbCompletions_Documents.Description, tbCompletions_Documents.FileName, tbCompletions_Documents.DocumentTypeID, tbCompletions_Documents.isSendable from tbCompletions_Documents ", "tbCompletions_Documents", "DocumentID", Fields)
        Else
            Return True
        End If
        Exit Function

ERR_HANDLING:
        ' Execution falls off the end after the message, so Update returns False.
        MsgBox("Unable to update primary record.  Changes are not saved.", MsgBoxStyle.Critical, "ERROR UPDATING RECORD")
    End Function

End Class 'SupplementalDocument
