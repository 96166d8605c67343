''' <summary>
''' Billing holds one billing row as field values in the inherited Fields collection and shows it on
''' a detail grid. On the grid its category is always "Billing", its subcategory is UtilityName, its
''' description is FieldTypeCat and its ID is BillingID. LoadRecord3 fills Fields from a DataRow and
''' keeps a copy of FieldValue as OriginalValue. Edits made through SetFieldValue set UPDATED.
''' Update writes FieldValue back only while UPDATED is set, then takes a new snapshot and clears
''' the flag. createUtilityAndCategoryLists adds this record's category and utility name to two
''' parallel lists used to group rows.
''' </summary>
Friend Class Billing
    Inherits LocateObject
    Implements IDisplayableOnDetailGrid

    ''' <summary>
    ''' Because this is Shared, every Billing instance reports the same category title, and it is
    ''' the key used when building the category lists.
    ''' </summary>
    Public Shared catTitle As String = "Billing"

    ReadOnly Property getValue As String
        Get
            Return GetFieldValue("FieldValue")
        End Get
    End Property

    ReadOnly Property getValueDesc As String Implements IDisplayableOnDetailGrid.getValueDesc
        Get
            Return GetFieldValue("FieldTypeCat")
        End Get
    End Property

    ReadOnly Property getSubCatTitle As String Implements IDisplayableOnDetailGrid.getSubCatTitle
        Get
            Return GetFieldValue("UtilityName")
        End Get
    End Property

    ReadOnly Property getCatTitle As String Implements IDisplayableOnDetailGrid.getCatTitle
        Get
            Return catTitle
        End Get
    End Property

    ReadOnly Property getID As String Implements IDisplayableOnDetailGrid.getID
        Get
            Return GetFieldValue("BillingID")
        End Get
    End Property

    ReadOnly Property getBillingCategoryID As String
        Get
            Return GetFieldValue("UtilityBillingCatID1")
        End Get
    End Property

    ''' <summary>
    ''' The cell type comes from DataType. For "boolean" a checkbox is built: FieldValue "0"
    ''' unchecks it, "1" checks it, and any other value leaves it with no value assigned. Other
    ''' types get a text cell. "decimal" formats with n2 (1234.5 shows as 1,234.50 in an English
    ''' culture) and "integer" with n0. The cell value is still the raw FieldValue string.
    ''' </summary>
    Public Function ConfigureCell(Optional ByVal isInvoicedDisabled As Boolean = False) As DataGridViewCell Implements IDisplayableOnDetailGrid.ConfigureCell
        Dim cell As DataGridViewCell
        Dim dataType As String = GetFieldValue("DataType")
        Select Case dataType
            Case "boolean"
                Dim ccell As New DataGridViewCheckBoxCell(False)
                cell = ccell
                Select Case GetFieldValue("FieldValue")
                    Case "0"
                        ccell.Value = False
                    Case "1"
                        ccell.Value = True
                End Select
            Case Else
                Dim cCopy As New DataGridViewTextBoxCell
                cell = cCopy
                Select Case dataType
                    Case "decimal"
                        cCopy.Style.Format = "n2"
                        cCopy.ValueType = GetType(Double)
                    Case "integer"
                        cCopy.Style.Format = "n0"
                        cCopy.ValueType = GetType(Integer)
                End Select
                cCopy.Value = GetFieldValue("FieldValue")
        End Select
        If isInvoicedDisabled Then
            ' isInvoicedDisabled only changes the back colour here; it does not make the cell
            ' read-only.
            cell.Style.BackColor = ArchivedColour
        End If
        Return cell
    End Function

    ''' <summary>
    ''' categoryList(i) is a category title and subCategoryList(i) is the ArrayList of that
    ''' category's subtitles. Starting from empty lists, a record with utility "Water" gives
    ''' {"Billing"} and {{"Water"}}, and a second "Water" record adds nothing.
    ''' </summary>
    Public Sub createUtilityAndCategoryLists(ByRef categoryList As System.Collections.ArrayList, ByRef subCategoryList As System.Collections.ArrayList)
        Dim index As Integer
        index = categoryList.IndexOf(catTitle)
        If index = -1 Then
            categoryList.Add(catTitle)
            ' Add appends, so this is the last position. That matches the sublist added next only
            ' while both lists have the same length.
            index = categoryList.IndexOf(catTitle)
            subCategoryList.Add(New System.Collections.ArrayList())
        End If
        ' subCategoryList holds Objects, so indexof and add are late-bound calls. These need
        ' Option Strict Off.
        Dim utilityIndex As Integer = subCategoryList(index).indexof(GetFieldValue("UtilityName"))
        If utilityIndex = -1 Then
            subCategoryList(index).add(GetFieldValue("UtilityName"))
        End If
    End Sub

    Public Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean
    End Function

    Public Function LoadRecord2(ByVal data As DataTable, i As Integer) As Boolean
    End Function

    Public Function LoadRecord3(ByVal row As DataRow, i As Integer) As Boolean
        Try
            ' A new Collection is created so that no field from an earlier record is left behind.
            Fields = New Collection()
            Call LoadFieldColectionFromSQL3(row, i, "BillingID", Fields)
            ' The snapshot is taken straight after loading, before any edit can change FieldValue.
            Fields.Add(getValue, "OriginalValue")
        Catch ex As Exception
            MsgBox("Error Looking up record for given billing ID" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        On Error GoTo ErrHandler
        ' The stored UPDATED value comes back as a string, "True" or "False", and is converted to
        ' Boolean. If that conversion throws, control goes to ErrHandler.
        If GetFieldValue("UPDATED") Then
            ' The select lists only the key and FieldValue, so FieldValue is the only column
            ' written back.
            Update = UpdateFieldColectionFromSQL(" select tbCompletions_Billing.BillingID, tbCompletions_Billing.FieldValue from tbCompletions_Billing ", "tbCompletions_Billing", "BillingID", Me.Fields)
            ' Once saved, the change is no longer pending: the next save of this loaded ticket
            ' (completing saves it three times) logs and writes only what changed after this one.
            Fields.Remove("OriginalValue") : Fields.Add(getValue, "OriginalValue")
            Fields.Remove("UPDATED") : Fields.Add(False, "UPDATED")
        Else
            ' Nothing pending counts as a successful save.
            Return True
        End If

        Exit Function
ErrHandler:
        ' If the write throws, the reset lines are skipped. UPDATED stays set, so a later Update
        ' tries the write again.
        MsgBox("Unable to update billing record.  Changes are not saved.", MsgBoxStyle.Critical, "ERROR UPDATING RECORD")
    End Function

End Class
