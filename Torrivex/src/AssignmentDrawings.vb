' Manages drawing records attached to a primary: creating the database row and its drawing files,
' loading and saving a drawing's fields, and registering drawing categories for the detail grid.
' The shared categoryList and subCategoryList are parallel lists used by every instance; entry i
' of subCategoryList holds the sub-category names under categoryList(i). LoadRecord registers the
' single "Drawings" category plus each DrawingCategory it meets, without duplicates, and ClearAll
' empties both lists so entries from earlier loads do not remain. AddDrawing stores each drawing
' as a file named by its DrawingID under the startup path's Drawings folder, with a .jpg beside
' it.
Imports VelviDex
Imports System.IO

Friend Class AssignmentDrawings
    Inherits LocateObject
    Implements IDisplayableOnDetailGrid
    Public locatingForDetailsCollection As Collection
    ''' <summary>
    ''' Category titles for the detail grid; index i pairs with subCategoryList(i).
    ''' </summary>
    Private Shared categoryList As New ArrayList
    Private Shared subCategoryList As New ArrayList
    Private Shared catTitle As String = "Drawings"

    '--------------------------------------------------------------------------------------------------------------
    '       Class Specific Methods
    '--------------------------------------------------------------------------------------------------------------    
    Public Shared Sub ClearAll()
        categoryList.Clear()
        subCategoryList.Clear()
    End Sub

    Public Shared ReadOnly Property getCatList() As ArrayList
        Get
            Return categoryList
        End Get
    End Property

    ''' <summary>
    ''' Registers the Drawings category and this drawing's category without going through
    ''' LoadRecord.
    ''' </summary>
    Public Function SetupForStandAloneMode() As Boolean
        'Used to Initiate Category collection when drawings are contained inside Primary.vb
        'So they do not show in grid!

        '//Add Alphabetical Entry for This catagory to show in category list 
        categoryList.Add(catTitle)

        '// Add Alphabetical Entry to SubCatageory List for this locate type to subCategoruList
        subCategoryList.Add(New ArrayList)
        ' Writes into sublist 0, which is the one just added only when both lists were empty
        ' beforehand, as right after ClearAll.
        subCategoryList(0).add(GetFieldValue("DrawingCategory"))
    End Function

    ''' <summary>
    ''' Inserts a drawing row for primaryID and creates its files, returning False on any error the
    ''' method does not absorb itself. With baseMapId, the To/From, LocateArea and NumAddresses
    ''' values and the files are copied from that drawing; otherwise the files come from
    ''' SourceFilePath or the empty template.
    ''' </summary>
    Public Shared Function AddDrawing(ByVal primaryID As Integer, ByVal Name As String, ByVal catID As Integer, Optional ByVal baseMapId As Integer = -1, Optional ByVal SourceFilePath As String = Nothing, Optional ByVal AddLocatingForDB As Boolean = True) As Boolean
        Try

            Dim to1 As String = String.Empty
            Dim to2 As String = String.Empty
            Dim from1 As String = String.Empty
            Dim from2 As String = String.Empty
            Dim UtilityArea As String = String.Empty
            Dim addy As String = ""
            Dim addyField As String = ""

            '///////////////////////////////////////////
            '//Copy from baseMap if we have one.
            '///////////////////////////////////////////
            If baseMapId <> -1 Then
                ' If baseMapId matches no row, Rows(0) throws and the outer handler returns False
                ' before anything is inserted.
                Dim data As DataTable = modGV.cnn.SelectTable("select * from tbCompletions_AssignmentDetailDrawings where DrawingID = " & baseMapId, True, False)
                If Not IsDBNull(data.Rows(0).Item("To1")) Then to1 = data.Rows(0).Item("To1")
                If Not IsDBNull(data.Rows(0).Item("To2")) Then to2 = data.Rows(0).Item("To2")
                If Not IsDBNull(data.Rows(0).Item("from1")) Then from1 = data.Rows(0).Item("from1")
                If Not IsDBNull(data.Rows(0).Item("from2")) Then from2 = data.Rows(0).Item("from2")
                If Not IsDBNull(data.Rows(0).Item("LocateArea")) Then UtilityArea = data.Rows(0).Item("LocateArea")
                ' NumAddresses joins the insert only when the base row has that column with a
                ' non-null value; a failed lookup just leaves the column out of the statement.
                Try
                    If Not IsDBNull(data.Rows(0).Item("NumAddresses")) Then
                        addy = ",'" & data.Rows(0).Item("NumAddresses").ToString.Replace("'", "''") & "'"
                        addyField = ",NumAddresses"
                    End If
                Catch ex As Exception
                    addy = ""
                    addyField = ""
                End Try
            End If


            '//////////////////////////////////////////////////
            '//Insert into database
            '//////////////////////////////////////////////////
            Dim sql As String = "insert into tbCompletions_AssignmentDetailDrawings (PrimaryID,assignmentDrawingCategoryID,DrawingName,to1,to2,from1,from2,LocateArea,LocateApprox" & addyField & ") values (" & primaryID & "," & catID & ",'" & Replace(Name, "'", "''") & "','" & to1.Replace("'", "''") & "','" & to2.Replace("'", "''") & "','" & from1.Replace("'", "''") & "','" & from2.Replace("'", "''") & "','" & UtilityArea.Replace("'", "''") & "',0" & addy & ")"
            ' LocateApprox is always inserted as 0 and text values have single quotes doubled; the
            ' returned key is the new DrawingID that names the files below.
            Dim insertedID As Integer = modGV.cnn.InsertWithNewKey(sql)

            '//////////////////////////////////////////////////
            '//Copy to Duplicate drawing to the Drawings Folder
            '//////////////////////////////////////////////////
            If baseMapId <> -1 Then
                ' Example: baseMapId 12 and new ID 57 copy Drawings\12 to Drawings\57 and 12.jpg
                ' to 57.jpg; if the base file is missing, neither is copied.
                Dim origFile As String = PathAndFile(Application.StartupPath, "Drawings\" & baseMapId)
                Dim newFile As String = PathAndFile(Application.StartupPath, "Drawings\" & insertedID)
                If File.Exists(origFile) Then
                    File.Copy(origFile, newFile, True)
                    File.Copy(origFile & ".jpg", newFile & ".jpg", True)
                End If
            Else
                ' With no source the template emptyDrawing.db is copied; a failed template .jpg
                ' copy is ignored, but a failed .db copy reaches the outer handler.
                If SourceFilePath Is Nothing Then
                    '////////////////////////////////////////////////////////////////
                    '// Open the template file.  Make a copy of the template file and call it by the drawingID (db)
                    '////////////////////////////////////////////////////////////////
                    File.Copy(Application.StartupPath & "/Drawings/emptyDrawing.db", PathAndFile(Application.StartupPath, "Drawings\" & insertedID), True)
                    Try
                        File.Copy(Application.StartupPath & "/Drawings/emptyDrawing.jpg", PathAndFile(Application.StartupPath, "Drawings\" & insertedID & ".jpg"), True)
                    Catch ex As Exception

                    End Try
                Else
                    '////////////////////////////////////////////////////////////////
                    '// Open the source file.  Make a copy of the SOURCE file and call it by the drawingID (db)
                    '////////////////////////////////////////////////////////////////
                    Try
                        ' If the source cannot be copied the template is used instead; for the
                        ' image the source .jpg is tried, then the template .jpg, and failure of
                        ' both is ignored.
                        File.Copy(SourceFilePath, PathAndFile(Application.StartupPath, "Drawings\" & insertedID), True)
                    Catch
                        File.Copy(Application.StartupPath & "/Drawings/emptyDrawing.db", PathAndFile(Application.StartupPath, "Drawings\" & insertedID), True)
                    End Try
                    Try
                        File.Copy(SourceFilePath & ".jpg", PathAndFile(Application.StartupPath, "Drawings\" & insertedID & ".jpg"), True)
                    Catch
                        Try
                            File.Copy(Application.StartupPath & "/Drawings/emptyDrawing.jpg", PathAndFile(Application.StartupPath, "Drawings\" & insertedID & ".jpg"), True)
                        Catch
                        End Try
                    End Try
                End If
            End If

            ' Exposes the new ID to callers, since this method returns only a Boolean.
            modGV.LastDrawingIDAdded = insertedID


            If AddLocatingForDB Then
                ' Each UtilityID in tbCompletions_AuxiliaryDetails for the primary gets a
                ' locating-for row with FieldValue 0; three utilities give three rows for the new
                ' drawing.
                Dim locateData As DataTable = modGV.cnn.SelectTable("SELECT tbCompletions_AuxiliaryDetails.UtilityID FROM tbCompletions_AuxiliaryDetails WHERE PrimaryID = " & primaryID, True, False)

                'loop through locate fors and add them to the database.
                For Each dr As DataRow In locateData.Rows
                    sql = "Insert into tbCompletions_AssignmentDetailDrawingsLocatingFor (DrawingID,UtilityCatID,FieldValue) values (" & insertedID & "," & dr("UtilityID") & ",0)"
                    modGV.cnn.ExecuteNonQuery(sql)
                Next
            End If

            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "AddDrawing: System was unable to complete the operation", "ERROR IN AddDrawing")
            End If
            Return False
        End Try
    End Function


    '--------------------------------------------------------------------------------------------------------------
    '       SubClass of CollectionItem Requirements
    '--------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property getSubCatList() As ArrayList
        Get
            Return subCategoryList
        End Get
    End Property

    ''' <summary>
    ''' Constant text, matching the button caption set in ConfigureCell.
    ''' </summary>
    Public ReadOnly Property getValue() As String
        Get
            Return "Open"
        End Get
    End Property

    Public ReadOnly Property getValueDesc() As String Implements IDisplayableOnDetailGrid.getValueDesc
        Get
            Return GetFieldValue("DrawingName")
        End Get
    End Property

    Public ReadOnly Property getSubCatTitle() As String Implements IDisplayableOnDetailGrid.getSubCatTitle
        Get
            Return GetFieldValue("DrawingCategory")
        End Get
    End Property

    Public ReadOnly Property getCatTitle() As String Implements IDisplayableOnDetailGrid.getCatTitle
        Get
            Return AssignmentDrawings.catTitle
        End Get
    End Property

    Public ReadOnly Property getID() As String Implements IDisplayableOnDetailGrid.getID
        Get
            Return GetFieldValue("DrawingID")
        End Get
    End Property

    ''' <summary>
    ''' Every drawing shows as a crimson Open button, whatever isInvoicedDisabled is.
    ''' </summary>
    Public Function ConfigureCell(Optional ByVal isInvoicedDisabled As Boolean = False) As DataGridViewCell Implements IDisplayableOnDetailGrid.ConfigureCell
        Dim dgvCell As New DataGridViewButtonCell
        dgvCell.Value = "Open"
        dgvCell.Style.BackColor = Color.Crimson
        Return dgvCell
    End Function

    ''' <summary>
    ''' Loads the drawing row with its category name joined from
    ''' tbAdmin_AssignmentDrawingCategories, then registers that category for the grid. On an error
    ''' a message box appears and the end is reached without a Return, so the result is False.
    ''' </summary>
    Public Overloads Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean
        On Error GoTo L0
        '// Make sure the "Fields" Collection is empty
        Fields = New Collection
        Dim status As Boolean = LoadFieldColectionFromSQL(ID, " SELECT tbCompletions_AssignmentDetailDrawings.*, " & _
             " tbAdmin_AssignmentDrawingCategories.DrawingCategory " & _
             " FROM tbAdmin_AssignmentDrawingCategories INNER JOIN " & _
             " tbCompletions_AssignmentDetailDrawings ON " & _
             " tbAdmin_AssignmentDrawingCategories.AssignmentDrawingCategoryID = " & _
             " tbCompletions_AssignmentDetailDrawings.AssignmentDrawingCategoryID", "DrawingID", Fields, Nothing, Nothing)

        '//we can only save subcategories if they have def entries....
        Dim categoryIndex As Integer = categoryList.IndexOf(catTitle) 'getchagory index for list
        ' Drawings is added once, and its sublist is appended at the same moment so the same index
        ' fits both lists. Example: with empty lists the index becomes 0; a first drawing in
        ' category A adds A to sublist 0, and a second drawing in A finds it and adds nothing.
        If categoryIndex = -1 Then
            categoryList.Add(catTitle)
            categoryIndex = categoryList.IndexOf(catTitle) 'getchagory index for list
            '// Add Subcatageory associated with this catagory
            subCategoryList.Add(New ArrayList)
        End If

        Dim iFoundIndex As Integer = subCategoryList(categoryIndex).indexof(GetFieldValue("DrawingCategory"))
        If iFoundIndex = -1 Then
            '// Check to make sure the entry is not available
            '// Add Alphabetical Entry to SubCatageory List for this claim status to subCategoruList
            subCategoryList(categoryIndex).add(GetFieldValue("DrawingCategory"))
        End If


        Return status

L0:
        MsgBox("Error Looking up record for given drawing ID" & ID & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
    End Function

    ''' <summary>
    ''' Writes the fields only when UPDATED is set and returns True unless an error is raised; after
    ''' an error a message box appears and the result is False.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        On Error GoTo L0
        If GetFieldValue("UPDATED") Then
            UpdateFieldColectionFromTable("tbCompletions_AssignmentDetailDrawings", "DrawingID", Fields)
        End If

        '//there are no sub des to update
        Return True

L0:
        MsgBox("Unable to update drawing record.  Changes are not saved.", MsgBoxStyle.Critical, "ERROR UPDATING RECORD")
    End Function

End Class

''' <summary>
''' Loads and saves one row of tbCompletions_AssignmentDetailDrawingsLocatingFor keyed by
''' LocatingForID, the rows AddDrawing creates per utility.
''' </summary>
Friend Class AssignmentDrawingsLocatingFor
    Inherits LocateObject
    Public Overloads Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean
        On Error GoTo L0
        '// Make sure the "Fields" Collection is empty
        Fields = New Collection

        Dim status As Boolean = LoadFieldColectionFromTable(ID, "tbCompletions_AssignmentDetailDrawingsLocatingFor", "LocatingForID", Fields)
        Return status

L0:
        MsgBox("Error Looking up record for given drawingLocatingFor ID" & ID & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
    End Function

    ''' <summary>
    ''' Returns the save result when UPDATED is set, True when there is nothing to write, and False
    ''' after the error message.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        On Error GoTo L0
        Dim status As Boolean

        If GetFieldValue("UPDATED") Then
            status = UpdateFieldColectionFromTable("tbCompletions_AssignmentDetailDrawingsLocatingFor", "LocatingForID", Fields)
        Else
            status = True
        End If

        '//there are no sub des to update
        Return status

L0:
        MsgBox("Unable to update drawing record.  Changes are not saved.", MsgBoxStyle.Critical, "ERROR UPDATING RECORD")
    End Function
End Class
