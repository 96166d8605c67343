Imports VelviDex.CodeConstructionTools
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Imaging
Imports VelviDex


''' <summary>
''' Holds the session's auxiliary drawings in memory, keyed by negative temporary IDs. It shows them
''' in a categorized grid and a report preview.
''' </summary>
Friend Class frmAuxiliaryDrawing
    'Purpose:       Used to manage and create Auxiliary Drawings.


    Private Shared myInstance As frmAuxiliaryDrawing
    Private drawings As New Collection   'This collection will be used to store all of the various AssignmentDrawing objects
    ''' <summary>
    ''' IDs run -1, -2, -3 and so on. Because they are negative, every temporary drawing file in the
    ''' Drawings folder starts with "-", which is the pattern RemoveAllDrawings deletes. The counter
    ''' restarts at -1 with each new instance of this form.
    ''' </summary>
    Private drawingID As Integer = -1   'This value is used to keep track of the current drawing. Initial assignment of -1 is intentional as is reduction.
    ''' <summary>
    ''' New Bitmap throws if the file is missing, so the form cannot be created without these
    ''' images.
    ''' </summary>
    Dim CollapseImage As New Bitmap(IO.Path.Combine(Application.StartupPath, "images", "Collapse.bmp"))
    Dim ExpandImage As New Bitmap(IO.Path.Combine(Application.StartupPath, "images", "Expand.bmp"))

    ''' <summary>
    ''' One instance is shared and reused, so the drawings collection lives as long as that instance
    ''' does.
    ''' </summary>
    Public Shared Function GetInstance() As frmAuxiliaryDrawing

        If myInstance Is Nothing Then
            myInstance = New frmAuxiliaryDrawing
        End If
        Return myInstance

    End Function

    Private Sub cmdAddAuxiliaryDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAuxiliaryDrawing.Click
        AddDrawingToLocate(2)
    End Sub

    Private Function AddDrawingToLocate(ByVal locateType As Integer) As Boolean
        'Purpose:   1) Allows the user to add a drawing. The user will be asked to provide a unique name for the drawing.
        '           2) The method will then add that drawing to the drawings collection. 
        'Returns:   Boolean value indicating whether or not the method was successful in adding the drawing to the current locate.
        '
        Try

            Dim myInputForm As New frmInput("Please enter a name for your drawing.", "ENTER DRAWING NAME")   'Used to gather a unique name for the drawing.
            myInputForm.TextBox1.Text = "Auxiliary Drawing"
            myInputForm.ShowDialog()
            ' A cancelled dialog adds nothing and shows no warning. In every branch the grid is
            ' rebuilt below.
            If myInputForm.GetResult.Trim.Equals("") And myInputForm.Cancelled = False Then
                MsgBox("It is not recomended to start a new drawing wihtout a name. Please try again and enter a name for the drawing you wish to start.", MsgBoxStyle.OkOnly, "WARNING")
            ElseIf myInputForm.GetResult.Trim.Equals("") = False And myInputForm.Cancelled = False Then
                Dim newAssignmentDrawing As New AssignmentDrawings   'An Assignment Drawing is a pseudo object. It is actually a row from the Master Drawing table. 
                newAssignmentDrawing.Fields = New Collection
                newAssignmentDrawing.Fields.Add("Auxiliary", "DrawingCategory") '1. Most importantly, set the Drawing Category. All Auxiliary Locates will automatically use this category name.
                newAssignmentDrawing.Fields.Add(" ", "To1")
                newAssignmentDrawing.Fields.Add(" ", "To2")
                newAssignmentDrawing.Fields.Add(" ", "From1")
                newAssignmentDrawing.Fields.Add(" ", "From2")
                newAssignmentDrawing.Fields.Add(" ", "LocateArea")
                newAssignmentDrawing.Fields.Add(" ", "NumAddresses")
                newAssignmentDrawing.Fields.Add(" ", "UPDATED")
                newAssignmentDrawing.Fields.Add(0, "LocateApprox")
                newAssignmentDrawing.Fields.Add(myInputForm.GetResult(), "DrawingName")  'This is the drawing name which was previously determined
                ' The ID is stored as text, e.g. "-1". It names the drawing's files in the
                ' Drawings folder, and the report's file name is built from it.
                newAssignmentDrawing.Fields.Add(Str(drawingID), "DrawingID") 'Add a temporary drawing ID that we can reference in the future
                drawings.Add(newAssignmentDrawing, Str(drawingID))   'Add the drawing to the drawings collection. This collection has not yet been merged with the master collection.

                ' The counter moves only after a successful add, so the next drawing gets a new
                ' key. Collection.Add throws on a duplicate key.
                drawingID -= 1

            End If

            ' The grid is set up again before repopulating, because PopulateDetailDataGrid only
            ' inserts and would otherwise repeat existing drawing rows.
            SetupDetailDataGrid(dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
            PopulateDetailDataGrid(dgvDrawingDetails, drawings)

            AddDrawingToLocate = True

        Catch ex As Exception
            ' In debug mode the error is reported and the function still returns False, its
            ' default value.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.AddDrawingToLocate: System was unable to complete the operation", "ERROR IN frmCompletions.AddDrawingToLocate")
            Else
                Return False
            End If
        Finally
            'Purpose:   Just a place holder for now. 
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the grid as header rows only: a blank row, each category followed by its
    ''' subcategories, then three padding rows. Outside debug mode it returns False on error.
    ''' </summary>
    Private Function SetupDetailDataGrid(ByRef grid As DataGridView, ByRef categories As ArrayList, ByRef subCategories As ArrayList) As Boolean
        'Supplemental Sub to populate the detail data grid in the drawing sub-tab
        'This method sets up the data grid for the display of various drawing details
        '
        Try

            grid.SuspendLayout()    'Suspend the layout of this data grid.
            grid.Columns.Clear()    'Clear any columns which might already be created
            grid.Rows.Clear()       'Clear all of the currently existing rows
            ' The grid has eight columns. 0, 1 and 7 are hidden, 2 holds the category, 3 the
            ' expand/collapse image, 4 the subcategory, 5 the drawing description, 6 the open cell
            ' and 7 the drawing ID. Other methods read these positions by index.
            For i As Integer = 0 To 7
                If i = 3 Then
                    Dim myCol As New DataGridViewImageColumn()
                    myCol.Name = "Column" & i
                    ' Without a null value, empty image cells would show the default missing-image
                    ' placeholder.
                    myCol.DefaultCellStyle.NullValue = Nothing
                    myCol.ImageLayout = DataGridViewImageCellLayout.Stretch
                    grid.Columns.Add(myCol)
                Else
                    grid.Columns.Add("Column" & i, "")
                End If
            Next
            ' Row 0 stays blank. Categories are inserted from row 1, which is where
            ' PopulateDetailDataGrid begins its search.
            grid.Rows.Add(1)        'Add a starting row to the grid
            Dim catCount As Integer = 0
            Dim currentRow As Integer = 1       'Row Counters
            grid.Columns.Item(0).Visible = False    'Hide some of these columns
            grid.Columns.Item(1).Visible = False 'Hide some of these column
            grid.Columns.Item(7).Visible = False
            For Each myCat As String In categories
                grid.Rows.Insert(currentRow, 1)
                grid.Rows(currentRow).Cells(2).Value = myCat.ToString
                grid.Rows(currentRow).Cells(2).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                grid.Rows(currentRow).Cells(2).Style.WrapMode = DataGridViewTriState.True
                currentRow += 1
                ' subCategories must hold, at the same index as each category, that category's
                ' list of subcategory strings. A shorter list throws.
                For Each mySubCat As String In subCategories(catCount)
                    grid.Rows.Insert(currentRow, 1)
                    grid.Rows(currentRow).Cells(3).Value = Me.CollapseImage
                    grid.Rows(currentRow).Cells(3).Tag = "Collapse"
                    grid.Rows(currentRow).Cells(4).Value = mySubCat.ToString
                    grid.Rows(currentRow).Cells(4).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    grid.Rows(currentRow).Cells(4).Style.WrapMode = DataGridViewTriState.True
                    currentRow += 1
                Next
                catCount += 1
            Next
            grid.Columns.Item(1).Visible = False  'Hide these columns
            grid.Columns.Item(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells    'Format the width of the data grid
            grid.Columns.Item(1).ReadOnly = True
            grid.Columns.Item(2).ReadOnly = True
            grid.Columns.Item(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            grid.Columns.Item(2).Width = 75

            grid.Columns.Item(3).ReadOnly = True
            grid.Columns.Item(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            grid.Columns.Item(4).Width = 90
            grid.Columns.Item(4).ReadOnly = True

            grid.Columns.Item(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill   'Format the width of the data grid
            grid.Columns.Item(5).ReadOnly = True
            grid.Columns.Item(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            grid.Columns.Item(6).Width = 45
            grid.Columns.Item(6).DefaultCellStyle().Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns.Item(6).ReadOnly = True
            currentRow = 1          'Reset the row counter
            ' The padding rows leave blank rows below the last subcategory, which
            ' PopulateDetailDataGrid scans to the end of the grid.
            grid.Rows.Add()         'Add a final row for padding
            grid.Rows.Add()         'Add a final row for padding
            grid.Rows.Add()         'Add a final row for padding
            grid.ResumeLayout()     'Resume the layout of the data grid. This is useful for applications where many changes might be made, resulting potentially in many layout changes, 
            'ie. each time an attribute is changed the layout might also be changed. By suspending the layout and resuming after more than one attribute has been changed we prevent the issue of repeated positioning operations
            SetupDetailDataGrid = True
        Catch ex As Exception


            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call VelviDex.CodeConstructionTools.ReportError(ex, "frmCompletions.SetupDetailDataGrid: System was unable to complete the operation", "ERROR IN frmCompletions.SetupDetailDataGrid")
            Else
                SetupDetailDataGrid = False
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row per drawing beneath its subcategory header. It only inserts, so it must run
    ''' on a grid freshly set up by SetupDetailDataGrid. With isDisable the rows are read-only and
    ''' coloured as archived.
    ''' </summary>
    Private Sub PopulateDetailDataGrid(ByRef grid As DataGridView, ByRef details As Collection, Optional ByVal isDisable As Boolean = False)
        Try
            SuspendUpdate.Suspend(grid)
            If (details Is Nothing) Then
                Exit Sub
            End If
            ' Each item must implement IDisplayableOnDetailGrid, and its category and subcategory
            ' must already be header rows laid out by SetupDetailDataGrid. The search below stops
            ' only when it finds both.
            For Each myPosition As IDisplayableOnDetailGrid In details    'For each position detail
                Dim count As Integer = 0
                Dim success As Boolean = False
                Dim tempCount As Integer
                While success = False       'Try to find it in the data grid
                    count += 1
                    ' count is raised before the first comparison, so row 0, the blank starting
                    ' row, is never checked.
                    If grid.Rows(count).Cells(2).Value = myPosition.getCatTitle Then     'If the current position detail has the same category title
                        While success = False                                            'as the data grid row header
                            If grid.Rows(count).Cells(4).Value = myPosition.getSubCatTitle Then      'and if the current position detail has the same sub title
                                If isDisable Then   'If the current drawing is archived. Mark the drawing as archived by using a spefific color scheme.
                                    grid.Rows(count).Cells(4).Style.BackColor = ArchivedColour
                                    grid.Rows(count).Cells(5).Style.BackColor = ArchivedColour
                                    grid.Rows(count).Cells(6).Style.BackColor = ArchivedColour
                                End If
                                tempCount = count
                                count += 1
                                ' Rows blank in columns 2 and 4 belong to the subcategory above.
                                ' Unset cells are Nothing, which VB's = treats as equal to "". The
                                ' loop stops at the next header row and the new row goes just
                                ' above it. Under the last subcategory only padding follows, so
                                ' reaching the end puts the new row right after the last drawing,
                                ' which keeps the padding at the bottom. Example: rows 0 blank, 1
                                ' category, 2 subcategory A, 3 subcategory B, 4-6 padding. A first
                                ' drawing under B goes to row 4, a second to row 5, and a drawing
                                ' under A goes to row 3.
                                While (count < grid.Rows.Count AndAlso (grid.Rows(count).Cells(4).Value = "" And grid.Rows(count).Cells(2).Value = ""))       'Move down two rows to find the spot to insert the
                                    If grid.Rows(count).Cells(5).Value <> "" Then         ' If there are already drawings (or the number of drawings)
                                        tempCount = count                                                           ' then insert after the last drawing, otherwise insert below the first row.
                                    End If                                                                          ' Reason: Sub categories have unique insert row
                                    count += 1                                                                      '  that includes the number of addresses per range
                                End While
                                If count = grid.Rows.Count Then
                                    count = tempCount + 1
                                End If
                                grid.Rows.Insert(count, 1)  'insert row just below next label
                                If isDisable Then   'If the current drawing is archived. Mark the drawing as archived by using a spefific color scheme.
                                    grid.Rows(count).ReadOnly = True
                                    grid.Rows(count).Cells(4).Style.BackColor = ArchivedColour
                                    grid.Rows(count).Cells(5).Style.BackColor = ArchivedColour
                                    grid.Rows(count).Cells(6).Style.BackColor = ArchivedColour
                                End If
                                grid.Rows(count).Cells(5).Value = myPosition.getValueDesc
                                ' The whole cell is replaced, not just its value. The click
                                ' handler opens a drawing only when this cell's value is "Open",
                                ' and removal treats an empty column 6 as no drawing selected.
                                grid.Rows(count).Cells(6) = myPosition.ConfigureCell(False)
                                ' Column 7 holds the key used by removal and the ID passed to
                                ' LaunchDrawingForm.
                                grid.Rows(count).Cells(7).Value = myPosition.getID
                                success = True
                            End If
                            count += 1
                        End While
                    End If
                End While
            Next
            grid.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            grid.ClearSelection()
            grid.Refresh()
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call VelviDex.CodeConstructionTools.ReportError(ex, "PopulateDetailDataGrid: System was unable to complete the operation", "ERROR IN PopulateDetailDataGrid")
            End If
        Finally
            SuspendUpdate.EndSuspend(grid)
        End Try
    End Sub

    Private Sub frmAuxiliaryDrawing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Purpose:       
        '           1) Called when first loading the form. 
        If drawings.Count = 0 Then
            ' A new instance reuses IDs from -1, and LaunchDrawingForm writes an empty drawing
            ' only when no file exists. Without this clear, files left from an earlier session
            ' would open as the content of the new drawings.
            RemoveAllDrawings()
        End If
        Dim myAssignmentDrawing As New AssignmentDrawings
        myAssignmentDrawing.Fields = New Collection
        myAssignmentDrawing.Fields.Add("Auxiliary", "DrawingCategory") '1. Most importantly, set the Drawing Category. All Auxiliary Locates will automatically use this category name.
        myAssignmentDrawing.SetupForStandAloneMode()
    End Sub

    Private Function RemoveAllDrawings() As Boolean
        'Purpose:   1) Cleans up the category collection to be sure it is reset. 2) Removes any existing drawings from the Drawings directory
        'Returns:   Boolean value indciating whether the method was succesful in performing the clear all operation
        '
        Try
            AssignmentDrawings.ClearAll()       'Clear all category information
            Dim DirInfo As New DirectoryInfo(Application.StartupPath & "\Drawings\")
            ' Only names starting with "-" match, so "-1" and "-1.jpg" are both deleted and files
            ' with non-negative names are kept.
            Dim files() As FileInfo = DirInfo.GetFiles("-*")    'Repeat for all of the files that match this criteria
            For i As Integer = 0 To (files.Length - 1)
                files(i).Delete()
            Next
            Return (True)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                Call ReportError(ex, "cmdClearAllDrawings_Click: System was unable to complete the operation", "ERROR IN cmdClearAllDrawings_Click")
            Else
                Return False
            End If
        End Try

    End Function

    Private Sub cmdClearAllDrawings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearAllDrawings.Click
        'Purpose:       Clears all but the last drawing from the existing locate and resets the category listings.
        '
        Dim input As MsgBoxResult     'Used to obtain the input from a user to make sure they actually do want to remove a drawing
        input = MsgBox("Are you sure you wish to remove all drawings?  This will " _
        & ControlChars.NewLine & "permanently remove all of the current drawings from the " _
        & ControlChars.NewLine & "system.", MsgBoxStyle.YesNo, "WARNING: ALL DRAWINGS WILL BE REMOVED")
        If (input = MsgBoxResult.Yes) Then
            RemoveAllDrawings()
            drawings.Clear()
            Dim myAssignmentDrawing As New AssignmentDrawings
            myAssignmentDrawing.Fields = New Collection
            myAssignmentDrawing.Fields.Add("Auxiliary", "DrawingCategory")
            myAssignmentDrawing.SetupForStandAloneMode()
            Me.SetupDetailDataGrid(dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
            Me.PopulateDetailDataGrid(dgvDrawingDetails, drawings)
        End If
    End Sub

    Private Sub frmAuxiliaryDrawing_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Purpose:       Determines what happens when the form is closed. This stops the system from terminating. 
        '               It is not necessary to save this form so we launch the exit method.
        If (e.CloseReason = CloseReason.UserClosing) Then
            ' Cancelling keeps this shared instance undisposed, so GetInstance can show it again
            ' with its drawings intact. Other close reasons, such as the application exiting, are
            ' not cancelled.
            e.Cancel = True
            cmdExit.PerformClick()
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim main As frmMain = frmMain.DefInstance
        Dim myDrawing As UDraw.frmDrawing
        myDrawing = UDraw.frmDrawing.GetInstance
        myDrawing.FormType = DrawFormType
        If (Settings.ContainsKey(1) AndAlso Settings.Item(1) = 1) Then
            myDrawing.NorthArrowPrompt = True
        End If
        If (Settings.ContainsKey(13) AndAlso Settings.Item(13) = 1) Then
            myDrawing.Colour = True
        End If
        If (Settings.ContainsKey(SettingListType.RequireLocatingFor) AndAlso Settings.Item(SettingListType.RequireLocatingFor) = 1) Then
            myDrawing.LocatingFor = True
        End If
        If myDrawing.Visible Then myDrawing.btnCancel.PerformClick()

        Me.Hide()

        main.Show()

    End Sub

    Private Sub dgvDrawingDetails_CellContentClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDrawingDetails.CellContentClick
        'Purpose:       Would normally be used to listen for a click within either the +/- column or the Open column.
        '               At the moment, it is only concerned with listening for the "Open" column click
        If (dgvDrawingDetails.CurrentCell.ColumnIndex = 6) Then             'if the click happend in the correct column (in other words, is it an open button)
            Dim str As String = CStr(dgvDrawingDetails.CurrentCell.Value)       'Pick up the value within the clicked cell
            If (str.Equals("Open")) Then                                    'If open
                ' Column 7 holds the ID set by PopulateDetailDataGrid, converted to Integer for
                ' this call.
                LaunchDrawingForm(dgvDrawingDetails.Rows(e.RowIndex).Cells(7).Value)   'Call the appropriate method passing the ID of the specific drawing to open
            End If
        End If
    End Sub


    ''' <summary>
    ''' The parameter hides the drawingID field, so the counter is not changed here.
    ''' </summary>
    Private Sub LaunchDrawingForm(ByVal drawingID As Integer)
        'Purpose:       Used to actually prepare the form for viewing/editing of a new drawing. Makes sure that an empty drawing is created if none is found in the appropriate folder
        '

        Try
            ' The drawing is stored under its ID without an extension, e.g. Drawings\-1, while the
            ' report reads Drawings\-1.jpg.
            If Not (File.Exists(PathAndFile(Application.StartupPath, "Drawings\" & drawingID))) Then   'If the drawing doesn't actually already exist
                File.WriteAllBytes(PathAndFile(Application.StartupPath, "Drawings\" & drawingID), UDraw.Resources.Resources.emptyDrawing)
            End If                                           'then create it.
            Dim myDrawing As UDraw.frmDrawing                       'Create the drawing form to be called upon later.

            myDrawing = UDraw.frmDrawing.GetInstance     'Set this form equal to the DEFault form. Drawing Forms are singular first (DEFaults were removed and a generic instance call replaces them)
            myDrawing.FormType = DrawFormType               'Set the form type to a BASIC DRAWING FROM
            If (Settings.ContainsKey(13) AndAlso Settings.Item(13) = 1) Then                     'Check to see if the colour switch is true
                myDrawing.Colour = True
            End If
            If (Settings.ContainsKey(SettingListType.RequireLocatingFor) AndAlso Settings.Item(SettingListType.RequireLocatingFor) = 1) Then                     'Indicates whether or not we would like to switch Locating FOR message on and off.
                myDrawing.LocatingFor = False
            End If
            If (Settings.ContainsKey(31) AndAlso Settings.Item(31) = 1) Then
                myDrawing.LineColourPreset = True
            End If
            If myDrawing.Visible And UDraw.GlobalVariables.SavableChanges Then ' If the window is already visible prior to showing PROMPT THE USER TO SAVE CHANGES!

                myDrawing.Activate()
                Dim result
                result = MsgBox("Would you like to save these changes before closing?", MsgBoxStyle.YesNoCancel, "Changes have been made")
                If result = MsgBoxResult.Yes Then
                    myDrawing.btnExit.PerformClick()
                ElseIf result = MsgBoxResult.No Then
                    myDrawing.btnCancel.PerformClick()
                Else
                    ' Cancel leaves the drawing already open untouched and does not switch to the
                    ' requested one.
                    Exit Sub
                End If

            End If       'Set IMAGE PROPERTIES TO ALLOW FOR DRAWINGS WITH VARIABLE IMAGE WIDTH AND HEIGHT

            'Prepare The Drawing for New Drawing
            myDrawing.SetDrawingID = drawingID 'Set a unique drawing ID

            ' The key must be built exactly as in AddDrawingToLocate. Str puts a leading space
            ' before non-negative numbers (Str(5) is " 5") but not before negative ones (Str(-1)
            ' is "-1"), so an ID formatted any other way will not find the entry.
            myDrawing.SetDrawingObj = drawings.Item(Str(drawingID))
            myDrawing.SetDrawingType = 2
            myDrawing.DrawingWidth = VelviDex.Settings.AuxilaryReportImageWidth
            myDrawing.DrawingHeight = VelviDex.Settings.AuxilaryReportImageHeight
            myDrawing.Show()
            myDrawing.Activate()                                        'Bring it to the front of all other windows. The last step...
            myDrawing.Init()
        Catch ex As Exception

            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.LaunchDrawingForm: System was unable to complete the operation", "ERROR IN frmCompletions.LaunchDrawingForm")
            End If

        End Try

    End Sub

    Private Sub cmdRemoveDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveDrawing.Click
        'Purpose:   1) To remove a drawing. 2)ALso lines up a delete drawing dialogue
        '
        Try

            ' An empty column 6 marks a header, padding or blank row, so this also covers rows
            ' without a drawing.
            If ((dgvDrawingDetails.CurrentCell Is Nothing) OrElse (dgvDrawingDetails.Rows(dgvDrawingDetails.CurrentCell.RowIndex).Cells(6).Value = "")) Then 'The Second clause is added to indicate that the user clicked on a row without an open file. Prevents the user from litterering the system with open commands on rows that have no drawings
                MsgBox("A delete drawing operation cannot be performed, since there " & _
                          ControlChars.NewLine & "is no drawing selected.  Please select the drawing you wish" & ControlChars.NewLine & "to delete by clicking on it is the data table, and try again.", MsgBoxStyle.Information, "CANNOT COMPLETE OPERATION")


            Else
                Dim input As MsgBoxResult     'Used to obtain the input from a user to make sure they actually do want to remove a drawing
                input = MsgBox("Are you sure you want to remove the selected drawing?", MsgBoxStyle.OkCancel, "CONFIRM DRAWING DELETION")
                If (input = MsgBoxResult.Ok) Then
                    Dim drawingName As String = dgvDrawingDetails.Rows(dgvDrawingDetails.CurrentCell.RowIndex).Cells(7).Value  'Pick up the drawing name
                    ' Only the collection entry is removed. The drawing's files stay in the
                    ' Drawings folder until RemoveAllDrawings runs.
                    drawings.Remove(drawingName) 'remove that drawing from the drawings collection

                ElseIf (input = MsgBoxResult.Cancel) Then
                    MsgBox("Delete operation cancelled.  Drawing has been preserved", MsgBoxStyle.Information, "OPERATION CANCELLED")

                End If
            End If
            ' This runs after every outcome, including cancel and no selection.
            SetupDetailDataGrid(dgvDrawingDetails, AssignmentDrawings.getCatList, AssignmentDrawings.getSubCatList)
            PopulateDetailDataGrid(dgvDrawingDetails, drawings)

        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call VelviDex.CodeConstructionTools.ReportError(ex, "frmCompletions.cmdRemoveDrawing_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdRemoveDrawing_Click")
            End If
        End Try

    End Sub
    Private Function PrepareAuxilaryDrawingsForViewing(ByVal crReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument) As System.Data.DataTable
        'Purpose:   Sets up a data table across which the data will be sent to the crystal reports for usage.
        'Returns:   A datatable containing all of the required information.
        Try
            Dim datStruct As New Custom.DataTable
            Dim databaseFields As CrystalDecisions.CrystalReports.Engine.DatabaseFieldDefinitions
            databaseFields = crReportDocument.Database.Tables(0).Fields
            For Each field As DatabaseFieldDefinition In databaseFields
                ' Crystal field value type names map to .NET type names. Any name containing "Int"
                ' becomes Int32, so Int16sField gives System.Int32. Others lose "Field", so
                ' StringField gives System.String. A name with no matching type, such as
                ' NumberField, resolves to Nothing and is skipped.
                Dim fType As String = "System." & CStr(IIf(field.ValueType.ToString().Contains("Int"), "Int32", field.ValueType.ToString().Replace("Field", "")))
                Dim fieldType As Type = System.Type.GetType(fType)

                If fieldType IsNot Nothing Then
                    ' A skipped field gets no column, and setting it on a row below would throw.
                    ' Every field set below must exist in the report's first table with a type
                    ' that maps.
                    datStruct.Columns.Add(field.Name, fieldType)
                End If

            Next

            Dim data As System.Data.DataSet = New System.Data.DataSet()
            data.Tables.Add(datStruct)
            data.Tables(0).Clear()

            ' Callers get Nothing, not an empty table, when there are no drawings.
            If drawings.Count = 0 Then
                Return Nothing
            End If
            If drawings.Count <> 0 Then
                ' Pages are numbered from 2 and the total counts one extra page. For example,
                ' three drawings give pages 2, 3 and 4 of 4, and no row here is page 1.
                Dim myImageNum As Integer = 2


                For i As Integer = 1 To drawings.Count     'Loop through the list of drawings and set the appropriate file for each.
                    ' Collection indexes start at 1 and follow the order in which drawings were
                    ' added.
                    Dim curImage As AssignmentDrawings = drawings.Item(i)
                    Dim myRow As Custom.DataRow
                    myRow = data.Tables(0).NewRow()
                    ' The path is built from the same ID as the drawing file, e.g. "-1" gives
                    ' ...\Drawings\-1.jpg.
                    myRow("FileName") = Application.StartupPath & "\Drawings\" & curImage.GetFieldValue("DrawingID") & ".jpg"
                    myRow("PageNumber") = myImageNum
                    myRow("TotalPages") = drawings.Count + 1
                    myRow("DigAreaAlteredCheckbox") = False
                    myRow("To1") = curImage.GetFieldValue("To1")
                    myRow("To2") = curImage.GetFieldValue("To2")
                    myRow("From1") = curImage.GetFieldValue("From1")
                    myRow("From2") = curImage.GetFieldValue("From2")
                    myRow("LocateArea") = curImage.GetFieldValue("LocateArea")
                    ' LocateApprox is stored as 0 when a drawing is added, which CBool turns into
                    ' False.
                    myRow("LocateApproxMetallicPipe") = CBool(curImage.GetFieldValue("LocateApprox"))
                    data.Tables(0).Rows.Add(myRow)
                    myImageNum += 1

                Next
            End If
            ' A DataTable can belong to only one DataSet, so the table is detached before being
            ' returned.
            data.Tables.Remove(datStruct)
            PrepareAuxilaryDrawingsForViewing = datStruct

        Catch ex As Exception


            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call VelviDex.CodeConstructionTools.ReportError(ex, "frmCompletions.PrepareAuxilaryDrawingsForViewing: System was unable to complete the operation", "ERROR IN frmCompletions.PrepareAuxilaryDrawingsForViewing")
            Else
                PrepareAuxilaryDrawingsForViewing = Nothing
            End If
        Finally
        End Try
    End Function

    Private Sub cmdPrintReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintReports.Click
        'Purpose:   Will be used to setup for and print all the current reports.
        Try
            Dim crReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            ' The setting is appended directly to StartupPath, which has no trailing separator, so
            ' it must begin with a backslash.
            crReportDocument.Load(Application.StartupPath & VelviDex.Settings.AuxiliaryReportFile)
            Dim crReportData As DataTable
            crReportData = PrepareAuxilaryDrawingsForViewing(crReportDocument)
            crReportDocument.SetDataSource(crReportData)
            CrystalReportViewer1.ReportSource = crReportDocument
            CrystalReportViewer1.PrintReport()
        Catch ex As Exception
            If VelviDex.CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                Call VelviDex.CodeConstructionTools.ReportError(ex, "cmdPrintReports_Click: System was unable to complete the operation", "ERROR IN cmdPrintReports_Click")
            End If
        End Try

    End Sub

    Private Function RefreshAuxilarySheetTab() As Boolean
        'Purpose:   Used to refresh the drawing tab, the following report is loaded: Primary_Sheets.rpt. This ensures that the data displayed is relevant to the current drawng.
        '           The data has three main sections. First: General information within a top region, 
        'Exceptions: N/A. 
        'Returns:   A boolean value indicating that the function was successfully executed. 
        Dim crReportDataTable As DataTable
        'Create a new report object to store all of the data in memory
        Dim crReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim oldReportDocument As ReportDocument = TryCast(CrystalReportViewer1.ReportSource, ReportDocument)
        'Load the data for the primary sheet onto the report in memory
        crReportDocument.Load(Application.StartupPath & VelviDex.Settings.AuxiliaryReportFile)
        'Reinitialize datatable
        crReportDataTable = PrepareAuxilaryDrawingsForViewing(crReportDocument)
        'Prepare a datatable to be loaded into the report object
        'prepare sheet object
        If crReportDataTable Is Nothing OrElse crReportDataTable.Rows.Count = 0 Then
            MsgBox("The System was unable to display any auxiliary sheets. Either " & _
                   ControlChars.NewLine & "there are no auxiliary sheets yet for this locate or there " & _
                   ControlChars.NewLine & "has been report access error.", MsgBoxStyle.Exclamation, _
                   "ERROR: UNABLE TO DISPLAY PRIMARY SHEETS")
            crReportDocument.Close()
            crReportDocument.Dispose()
            Return False
        End If

        For i As Integer = 0 To 10
        Next

        If Not (IsNothing(crReportDataTable)) Then
            CrystalReportViewer1.Visible = True
            crReportDocument.SetDataSource(crReportDataTable)
            CrystalReportViewer1.ShowPageNavigateButtons = True
            CrystalReportViewer1.DisplayToolbar = True
            CrystalReportViewer1.ReportSource = crReportDocument
            If oldReportDocument IsNot Nothing Then
                oldReportDocument.Close()
                oldReportDocument.Dispose()
            End If
        Else
            MsgBox("The system was unable to find any auxilary drawings for this locate." _
                            & ControlChars.NewLine & "Either none exist yet or there is an error accessing the database. ", MsgBoxStyle.Exclamation, "UNABLE TO ACCESS AUXILIARY SHEETS")
            CrystalReportViewer1.Visible = False
        End If
        Return True
    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'Purpose: if entering into the "Generate Report" Tab, populate the report tab
        'Exceptions: N/A. 
        If TabControl1.SelectedTab.Name = "tpDisplayAuxiliaryDrawings" Then
            RefreshAuxilarySheetTab()
        End If
    End Sub

End Class
