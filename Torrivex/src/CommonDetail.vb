''' <summary>
''' CommonDetail presents one common-detail row on the detail grid, using the same Fields collection
''' and UPDATED flag as the other LocateObject types. Its category defaults to "All", its
''' subcategory is Title, its description is Text and its ID is CommonDetailID. LoadRecord2 fills
''' Fields from one row of a DataTable. ConfigureCell picks a checkbox or text cell from the
''' Description field. Update writes FieldValue back only when SetFieldValue has marked the record
''' UPDATED.
''' </summary>
Friend Class CommonDetail
    Inherits LocateObject
    Implements IDisplayableOnDetailGrid

    ''' <summary>
    ''' This is a public instance field rather than Shared, so each record can be regrouped under
    ''' another category before the lists are built.
    ''' </summary>
    Public CatTitle As String = "All"

    ReadOnly Property getValue As String
        Get
            Return GetFieldValue("FieldValue")
        End Get
    End Property

    ''' <summary>
    ''' XSDFieldName is exposed outside the grid interface.
    ''' </summary>
    ReadOnly Property getValueXSD As String
        Get
            Return GetFieldValue("XSDFieldName")
        End Get
    End Property

    ReadOnly Property getValueDesc As String Implements IDisplayableOnDetailGrid.getValueDesc
        Get
            Return GetFieldValue("Text")
        End Get
    End Property

    ReadOnly Property getSubCatTitle As String Implements IDisplayableOnDetailGrid.getSubCatTitle
        Get
            Return GetFieldValue("Title")
        End Get
    End Property

    ReadOnly Property getCatTitle As String Implements IDisplayableOnDetailGrid.getCatTitle
        Get
            Return CatTitle
        End Get
    End Property

    ReadOnly Property getID As String Implements IDisplayableOnDetailGrid.getID
        Get
            Return GetFieldValue("CommonDetailID")
        End Get
    End Property

    ''' <summary>
    ''' The cell type comes from the Description field, not from a data type. "0", "" and "False"
    ''' uncheck the checkbox, while "1" and "True" check it. Any other value, such as "-1", leaves
    ''' it unset. Text cells get no number format.
    ''' </summary>
    Public Function ConfigureCell(Optional ByVal isInvoicedDisabled As Boolean = False) As DataGridViewCell Implements IDisplayableOnDetailGrid.ConfigureCell
        Dim cell As DataGridViewCell
        Select Case GetFieldValue("Description")
            Case "CHECKBOX"
                Dim ccell As New DataGridViewCheckBoxCell(False)
                cell = ccell
                Select Case GetFieldValue("FieldValue")
                    Case "0", "", "False"
                        ccell.Value = False
                    Case "1", "True"
                        ccell.Value = True
                End Select
            Case Else
                Dim cCopy As New DataGridViewTextBoxCell
                cell = cCopy
                cCopy.Value = GetFieldValue("FieldValue")
        End Select
        Return cell
    End Function

    ''' <summary>
    ''' This uses the same parallel-list scheme as Billing, keyed by CatTitle and Title. Two records
    ''' titled "Depth" under "All" give {"All"} and {{"Depth"}}.
    ''' </summary>
    Public Sub createUtilityAndCategoryLists(ByRef categoryList As System.Collections.ArrayList, ByRef subCategoryList As System.Collections.ArrayList)
        Dim index As Integer
        index = categoryList.IndexOf(CatTitle)
        If index = -1 Then
            categoryList.Add(CatTitle)
            index = categoryList.IndexOf(CatTitle)
            subCategoryList.Add(New System.Collections.ArrayList())
        End If
        Dim subCatIndex As Integer = subCategoryList(index).indexof(GetFieldValue("Title"))
        If subCatIndex = -1 Then
            subCategoryList(index).add(GetFieldValue("Title"))
        End If
    End Sub

    Public Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean

    End Function

    Public Function LoadRecord2(ByVal data As DataTable, i As Integer) As Boolean
        Try
            Fields = New Collection()
            ' The key column is passed with its table prefix. The loader's Boolean is the result;
            ' after an exception the message box shows and the function returns False.
            Return LoadFieldColectionFromSQL2(data, i, " tbCompletions_CommonDetails.CommonDetailID", Fields)
        Catch ex As Exception
            MsgBox("Error Looking up record for given primary detailID" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
        End Try
    End Function


    Public Overrides Function Update() As Boolean
        ' A record with UPDATED unset skips the write. Otherwise only the key and FieldValue
        ' columns are selected, so only FieldValue is saved.
        If GetFieldValue("UPDATED") Then
            Return UpdateFieldColectionFromSQL(" select tbCompletions_CommonDetails.CommonDetailID, tbCompletions_CommonDetails.FieldValue from tbCompletions_CommonDetails ", "tbCompletions_CommonDetails", "CommonDetailID", Me.Fields)
        Else
            Return True
        End If
    End Function

End Class
