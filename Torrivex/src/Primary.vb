' Represents one locate's primary record, loaded by ID into inherited Fields plus four
' sub-collections: primary details, common details, auxiliary details with their billings, and
' assignment drawings. LoadRecord must run first, because the collections stay Nothing until it
' does and PrimaryID and AssignmentID are read back from Fields. The Verify methods either loop
' over auxiliaryDetailsCollection and ask each AuxiliaryDetail, or query the database by PrimaryID
' against rule rows in tbAdmin_BillingRules, and they return flags, DrawingID lists or error text.
' Update writes changed rows back and logs billing edits. The add and delete methods first save
' pending edits, change the database directly with SQL, and then rebuild the affected collection
' from the database.
Imports System.IO
Imports Microsoft.VisualBasic
Imports VelviDex

''' <summary>
''' Holds the loaded record and its sub-collections together, so the add and delete methods can
''' rebuild any one collection from the database without reloading the whole record.
''' </summary>
Friend Class Primary
    Inherits LocateObject
    ''' <summary>
    ''' Created empty and filled by LoadRecord, and rebuilt by both utility-deletion methods so it
    ''' matches rows they delete.
    ''' </summary>
    Public primaryDetailsCollection As Collection
    Public commonDetailsCollection As Collection
    ''' <summary>
    ''' Every element is used as an AuxiliaryDetail that owns a 1-based billingCollection; the
    ''' loop-based Verify methods throw if this is still Nothing because LoadRecord has not run.
    ''' </summary>
    Public auxiliaryDetailsCollection As Collection
    ''' <summary>
    ''' Filled by LoadRecord only for Locator users, but AddLocateDrawing and
    ''' DeleteDrawingFromLocate reload it for any user.
    ''' </summary>
    Public assignmentDrawingCollection As Collection

    ''' <summary>
    ''' These six lists are handed to the sub-collection loaders together with their matching
    ''' collections, and the get properties below return these same instances.
    ''' </summary>
    Public primaryDetailsCategoryList As New ArrayList, primaryDetailsSubCategoryList As New ArrayList
    Public commonDetailsCategoryList As New ArrayList, commonDetailsSubCategoryList As New ArrayList
    Public billingCategoryList As New ArrayList, billingSubCategoryList As New ArrayList

    ''' <summary>
    ''' Empties the six category lists but leaves the collections alone; LoadRecord calls it so the
    ''' loaders start from empty lists.
    ''' </summary>
    Public Sub ClearAll()
        primaryDetailsCategoryList.Clear()
        primaryDetailsSubCategoryList.Clear()
        commonDetailsCategoryList.Clear()
        commonDetailsSubCategoryList.Clear()
        billingCategoryList.Clear()
        billingSubCategoryList.Clear()
    End Sub
    ''' <summary>
    ''' Empties only the billing lists, ahead of every reload of auxiliaryDetailsCollection in the
    ''' add and delete utility methods.
    ''' </summary>
    Public Sub ClearBilling()
        billingCategoryList.Clear()
        billingSubCategoryList.Clear()
    End Sub

    ''' <summary>
    ''' Each of these properties returns the live list, not a copy, so a caller that changes it
    ''' changes this object's state.
    ''' </summary>
    Public ReadOnly Property getPrimaryDetailsCatList() As ArrayList
        Get
            Return primaryDetailsCategoryList
        End Get
    End Property
    Public ReadOnly Property getPrimaryDetailsSubCatList() As ArrayList
        Get
            Return primaryDetailsSubCategoryList
        End Get
    End Property
    Public ReadOnly Property getCommonDetailsCatList() As ArrayList
        Get
            Return commonDetailsCategoryList
        End Get
    End Property
    Public ReadOnly Property getCommonDetailsSubCatList() As ArrayList
        Get
            Return commonDetailsSubCategoryList
        End Get
    End Property
    Public ReadOnly Property getBillingCatList() As ArrayList
        Get
            Return billingCategoryList
        End Get
    End Property
    Public ReadOnly Property getBillingSubCatList() As ArrayList
        Get
            Return billingSubCategoryList
        End Get
    End Property

    ''' <summary>
    ''' Returns True only if every auxiliary detail passes, and True for an empty collection; the
    ''' loop does not stop at the first failure, so every detail's check still runs.
    ''' </summary>
    Public Function VerifyMarkedOrClearedIsDoneIfRequired() As Boolean
        VerifyMarkedOrClearedIsDoneIfRequired = True
        Dim tempAuxilary As AuxiliaryDetail

        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.VerifyMarkedOrClearedIsDoneIfRequired() Then
                VerifyMarkedOrClearedIsDoneIfRequired = False
            End If
        Next
    End Function

    ''' <summary>
    ''' Collects the DrawingIDs of this primary whose file is missing from the Drawings folder under
    ''' the startup path; an empty list means every drawing has both files.
    ''' </summary>
    Public Function VerifyAllDrawingsHaveJpgs() As List(Of Integer)
        VerifyAllDrawingsHaveJpgs = New List(Of Integer)

        Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))

        Dim dt As DataTable = cnn.SelectTable("Select DrawingID From tbCompletions_AssignmentDetailDrawings Where PrimaryID = " & PrimaryID, True)

        For Each dr As DataRow In dt.Rows
            ' Or rather than OrElse, so both File.Exists calls always run. For example, DrawingID
            ' 57 is reported when Drawings\57 exists but Drawings\57.jpg does not, and also in the
            ' reverse case.
            If Not File.Exists(PathAndFile(Application.StartupPath, "Drawings\" & dr.Item("DrawingID"))) Or Not File.Exists(PathAndFile(Application.StartupPath, "Drawings\" & dr.Item("DrawingID") & ".jpg")) Then
                VerifyAllDrawingsHaveJpgs.Add(dr.Item("DrawingID"))
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns DrawingIDs of this primary's drawings outside categories 1, 3 and 13 that have no
    ''' LocatingFor row with FieldValue 1; drawings in those three categories are never reported.
    ''' </summary>
    Public Function VerifyAllDrawingsHaveLocatingFor() As List(Of Integer)
        VerifyAllDrawingsHaveLocatingFor = New List(Of Integer)

        Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))

        Dim dt As DataTable = cnn.SelectTable("Select DrawingID From tbCompletions_AssignmentDetailDrawings Where PrimaryID = " & PrimaryID & " And AssignmentDrawingCategoryID Not In (1, 3, 13)", True)

        For Each dr As DataRow In dt.Rows
            ' The count covers only LocatingFor rows set to 1 for this drawing, so a drawing whose
            ' rows are all 0 is reported the same way as one with no rows at all.
            If cnn.SelectScalar("Select Count(FieldValue) From tbCompletions_AssignmentDetailDrawingsLocatingFor Where DrawingID = " & dr.Item("DrawingID") & " And FieldValue = 1", True).result = 0 Then
                VerifyAllDrawingsHaveLocatingFor.Add(dr.Item("DrawingID"))
            End If
        Next
    End Function

    ''' <summary>
    ''' Same pattern as VerifyMarkedOrClearedIsDoneIfRequired, but each detail runs verifyNotEmpty;
    ''' the result is True for an empty collection.
    ''' </summary>
    Public Function verifyCompleted() As Boolean
        verifyCompleted = True
        Dim tempAuxilary As AuxiliaryDetail

        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.verifyNotEmpty() Then
                verifyCompleted = False
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns Nothing when no auxiliary detail reports a call-type problem. Description is
    ''' reassigned on each failing pass, so when several details fail, only the last one's text is
    ''' returned.
    ''' </summary>
    Public Function VerifyCallTypeSpecificFields() As String
        Dim AssignmentID As Long = CLng(Me.GetFieldValue("AssignmentID"))

        ' The call type comes from the assignment row that this primary's AssignmentID points to,
        ' and it is passed to both per-detail checks.
        Dim CallType As Integer = cnn.SelectScalar("Select CallTypeID from tbCompletions_Assignments where AssignmentID=" & AssignmentID, True)
        Dim CallTypeString As String = cnn.SelectScalar("Select CallTypeDesc from tbAdmin_CallType where CallTypeID=" & CallType, True)

        Dim Description As String = Nothing

        Dim tempAuxilary As AuxiliaryDetail
        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            Dim isESTC As Boolean = False
            ' isESTC depends only on CallType, so it has the same value on every pass of the loop.
            If CallType = 1 Then
                isESTC = True
            End If

            Dim TitleInfo As String = tempAuxilary.getInfoForVerifyCallTypeFeildsChecked(isESTC)

            Dim Primary As String = tempAuxilary.VerifyCallTypePrimaryFeildsChecked(CallType)
            Dim Secondary As String = tempAuxilary.VerifyCallTypeSecondaryFeildsChecked(CallType)

            ' VB string = treats Nothing and "" as equal, so two empty results count as no error
            ' here. The Is Nothing tests below do tell them apart: Primary "" and Secondary "x"
            ' give "" & vbCrLf & " - x".
            If Not (Primary = Nothing And Secondary = Nothing) Then
                Dim TempErrorDescriptions As String = ""

                If Not Primary Is Nothing And Not Secondary Is Nothing Then
                    TempErrorDescriptions = Primary & vbCrLf & " - " & Secondary
                ElseIf Not Primary Is Nothing Then
                    TempErrorDescriptions = Primary
                ElseIf Not Secondary Is Nothing Then
                    TempErrorDescriptions = Secondary
                End If

                ' Labels the error with the subcategory title of the detail's first billing, so
                ' each auxiliary detail needs at least one billing here or the index throws.
                Description = TitleInfo & "The ERROR is located with: " & vbCrLf & " - " & tempAuxilary.billingCollection(1).getSubCatTitle & "; " & vbCrLf & " - " & TempErrorDescriptions
            End If
        Next

        Return Description
    End Function


    'no more than one option is selected, for each category.  It also returns true if the item is not selected by default
    Public Function VerifyOnlyOneBillingItem() As String
        ' Returns String.Empty when every detail passes; otherwise it returns the first-billing
        ' subcategory title of each failing detail, each with a leading space, such as " A B".
        VerifyOnlyOneBillingItem = String.Empty
        Dim tempAuxilary As AuxiliaryDetail
        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.VerifyOnlyOneSelected() Then
                Dim myBilling As Billing = CType(tempAuxilary.billingCollection(1), Billing)
                VerifyOnlyOneBillingItem = VerifyOnlyOneBillingItem & " " & myBilling.getSubCatTitle
            End If
        Next
    End Function

    'no more than two options are selected, for each category.  It also returns true if the item is not selected by default
    Public Function VerifyOnlyTwoBillingItem() As String
        ' Same accumulation as VerifyOnlyOneBillingItem, but each detail runs
        ' VerifyOnlyTwoSelected.
        VerifyOnlyTwoBillingItem = String.Empty
        Dim tempAuxilary As AuxiliaryDetail
        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.VerifyOnlyTwoSelected() Then
                Dim myBilling As Billing = CType(tempAuxilary.billingCollection(1), Billing)
                VerifyOnlyTwoBillingItem = VerifyOnlyTwoBillingItem & " " & myBilling.getSubCatTitle
            End If
        Next
    End Function
    
    'All fields are filled in 
    Public Function VerifyFilledIn() As String
        ' Same accumulation pattern, with each detail's own VerifyFilledIn deciding pass or fail.
        VerifyFilledIn = String.Empty
        Dim tempAuxilary As AuxiliaryDetail
        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.VerifyFilledIn() Then
                Dim myBilling As Billing = CType(tempAuxilary.billingCollection(1), Billing)
                VerifyFilledIn = VerifyFilledIn & " " & myBilling.getSubCatTitle
            End If
        Next
    End Function

    ''' <summary>
    ''' These values are BillingRuleIDs in tbAdmin_BillingRules. Each rule row's Param holds a
    ''' comma-separated group of PrimaryDetailsFieldIDs, and the three methods below check each
    ''' group.
    ''' </summary>
    Private Enum CompletionDetailsRules
        OneOfEachSelected = 100
        AtLeastTwoFilledIn = 101
        LocatorMustNotFillIn = 102
    End Enum

    ''' <summary>
    ''' Returns an empty string when every rule group of this primary has at least two filled fields
    ''' or cannot be matched. Otherwise it returns a header followed by one line per failing group,
    ''' and on an exception it returns a message starting "Unable to check".
    ''' </summary>
    Public Function VerifyAtLeastTwoCompletionDetaildFileldIn() As String
        Try
            Dim errorMsg As String = String.Empty

            Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))
            ' The left joins keep detail rows that have no matching field or category row; Title
            ' and DisplayText are then DBNull for those rows.
            Dim sqlDetails As String = "SELECT PrimaryDetailsFieldID,FieldValue,Title,DisplayText FROM tbCompletions_PrimaryDetails left join tbAdmin_PrimaryDetailFields using(PrimaryDetailsFieldID) left join tbAdmin_PrimaryDetailsCategories using(PrimaryDetailCategoryID) WHERE PrimaryID ="
            sqlDetails &= PrimaryID
            Dim dt As DataTable = cnn.SelectTable(sqlDetails, True)

            ' A primary with no detail rows has nothing to check, so the result is an empty
            ' message, not an error.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                Return errorMsg
            End If

            Dim detailsList As String = Nothing
            Dim rulesSql As String = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CompletionDetailsRules.AtLeastTwoFilledIn

            Dim dtRules As DataTable = cnn.SelectTable(rulesSql, True)
            If Not dtRules Is Nothing AndAlso dtRules.Rows.Count > 0 Then
                For Each dr As DataRow In dtRules.Rows
                    Dim values As String = dr("Param").ToString()
                    ' Split keeps any spaces around the IDs, and each piece goes into the Select
                    ' filter as a quoted literal.
                    Dim fields As String() = values.Split(",")
                    Dim canBeChecked As Boolean = True
                    Dim filledCount As Integer = 0

                    For Each field As String In fields
                        Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                        If selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                            canBeChecked = False
                        End If
                    Next

                    If canBeChecked Then
                        Dim title As String = Nothing
                        Dim displayNames As String = Nothing
                        Dim filledDisplayNames As String = Nothing
                        ' Fields in the group that have no detail row for this primary are
                        ' skipped. A group with no matching rows leaves displayNames Nothing and
                        ' is never reported.
                        For Each field As String In fields
                            Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                            If Not selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                                ' Title is overwritten for each matching field, so the group is
                                ' labelled with the category title of the last field found.
                                title = CStr(selecteRows(0)("Title"))
                                displayNames = displayNames & selecteRows(0)("DisplayText") & " "

                                ' A field counts as filled when its value is neither DBNull nor
                                ' the empty string, so a stored "0" counts as filled under this
                                ' rule.
                                If Not IsDBNull(selecteRows(0)("FieldValue")) AndAlso Not selecteRows(0)("FieldValue") = String.Empty Then
                                    filledDisplayNames = filledDisplayNames & selecteRows(0)("DisplayText") & " "
                                    filledCount = filledCount + 1
                                End If
                            End If
                        Next

                        ' For example, group "5,6,7" with display texts A, B and C where only B is
                        ' filled gives filledCount 1 and the line " - 'Title' - (A, B, C)".
                        ' Replace also splits display texts that contain spaces into separate
                        ' names.
                        If Not displayNames Is Nothing AndAlso filledCount < 2 Then
                            detailsList = detailsList & " - '" & title & "' - (" & displayNames.Trim().Replace(" ", ", ") & ")" & vbCrLf
                        End If
                    End If
                Next
            End If

            If Not detailsList Is Nothing Then
                ' The header appears once, above all the group lines.
                errorMsg = errorMsg & "Less than 2 items have been filled in under; " & vbCrLf & detailsList
            End If
            Return errorMsg

        Catch ex As Exception
            ' The caught error is reported only in reportError debug mode, but the message it
            ' returns is not empty, so a caller that tests for an empty result treats a failed
            ' check as a failure.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "VerifyAtLeastOneCompletionDetaildFileldIn: System was unable to complete the operation", "ERROR IN VerifyAtLeastOneCompletionDetaildFileldIn")
            End If
            Return "Unable to check that at least 2 items have been filled in: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Runs the same group scan for rule 102, but reports a group when any of its fields is filled
    ''' and the current user is a Locator. For any other user the result is empty unless an
    ''' exception occurs.
    ''' </summary>
    Public Function VerifyLocatorEmptyCompletionFields() As String
        Try
            Dim errorMsg As String = String.Empty

            Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))
            Dim sqlDetails As String = "SELECT PrimaryDetailsFieldID,FieldValue,Title,DisplayText FROM tbCompletions_PrimaryDetails left join tbAdmin_PrimaryDetailFields using(PrimaryDetailsFieldID) left join tbAdmin_PrimaryDetailsCategories using(PrimaryDetailCategoryID) WHERE PrimaryID ="
            sqlDetails &= PrimaryID
            Dim dt As DataTable = cnn.SelectTable(sqlDetails, True)

            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                Return errorMsg
            End If

            Dim detailsList As String = Nothing
            Dim rulesSql As String = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CompletionDetailsRules.LocatorMustNotFillIn

            Dim dtRules As DataTable = cnn.SelectTable(rulesSql, True)
            If Not dtRules Is Nothing AndAlso dtRules.Rows.Count > 0 Then
                For Each dr As DataRow In dtRules.Rows
                    Dim values As String = dr("Param").ToString()
                    Dim fields As String() = values.Split(",")
                    Dim canBeChecked As Boolean = True
                    Dim filledCount As Integer = 0

                    For Each field As String In fields
                        Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                        If selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                            canBeChecked = False
                        End If
                    Next

                    If canBeChecked Then
                        Dim title As String = Nothing
                        Dim displayNames As String = Nothing
                        Dim filledDisplayNames As String = Nothing
                        For Each field As String In fields
                            Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                            If Not selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                                title = CStr(selecteRows(0)("Title"))
                                displayNames = displayNames & selecteRows(0)("DisplayText") & " "

                                If Not IsDBNull(selecteRows(0)("FieldValue")) AndAlso Not selecteRows(0)("FieldValue") = String.Empty Then
                                    filledDisplayNames = filledDisplayNames & selecteRows(0)("DisplayText") & " "
                                    filledCount = filledCount + 1
                                End If
                            End If
                        Next

                        ' And rather than AndAlso, so both comparisons run; the user test does not
                        ' change per group, yet it is made for each one.
                        If Not displayNames Is Nothing AndAlso (filledCount > 0 And UserCategoryID = guUserCategory.Locator) Then
                            detailsList = detailsList & " - '" & title & "' - (" & displayNames.Trim().Replace(" ", ", ") & ")" & vbCrLf
                        End If
                    End If
                Next
            End If

            If Not detailsList Is Nothing Then
                errorMsg = errorMsg & "Locators can not fill in these fields: " & vbCrLf & detailsList
            End If
            Return errorMsg

        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "VerifyAtLeastOneCompletionDetaildFileldIn: System was unable to complete the operation", "ERROR IN VerifyAtLeastOneCompletionDetaildFileldIn")
            End If
            Return "Unable to check the fields that locators can not fill in: " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Runs the same group scan for rule 100, but needs exactly one field per group to be selected.
    ''' This method has no Try block, so database or conversion errors go to the caller.
    ''' </summary>
    Public Function VerifyOneOfEachCompletionDetailSelected() As String
        Dim errorMsg As String = String.Empty

        Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))
        Dim sqlDetails As String = "SELECT PrimaryDetailsFieldID,FieldValue,Title,DisplayText FROM tbCompletions_PrimaryDetails left join tbAdmin_PrimaryDetailFields using(PrimaryDetailsFieldID) left join tbAdmin_PrimaryDetailsCategories using(PrimaryDetailCategoryID) WHERE PrimaryID ="
        sqlDetails &= PrimaryID
        Dim dt As DataTable = cnn.SelectTable(sqlDetails, True)

        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Return errorMsg
        End If
        Dim noneSelectedItems As String = Nothing
        Dim multipleSelectedItems As String = Nothing
        Dim rulesSql As String = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CompletionDetailsRules.OneOfEachSelected

        Dim dtRules As DataTable = cnn.SelectTable(rulesSql, True)
        If Not dtRules Is Nothing AndAlso dtRules.Rows.Count > 0 Then
            For Each dr As DataRow In dtRules.Rows
                Dim values As String = dr("Param").ToString()
                Dim fields As String() = values.Split(",")
                Dim canBeChecked As Boolean = True
                Dim filledCount As Integer = 0

                For Each field As String In fields
                    Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                    If selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                        canBeChecked = False
                    End If
                Next

                If canBeChecked Then
                    Dim title As String = Nothing
                    Dim displayNames As String = Nothing
                    Dim filledDisplayNames As String = Nothing
                    For Each field As String In fields
                        Dim selecteRows() As DataRow = dt.Select("PrimaryDetailsFieldID='" & field & "'")
                        If Not selecteRows Is Nothing AndAlso selecteRows.Length > 0 Then
                            title = CStr(selecteRows(0)("Title"))
                            displayNames = displayNames & selecteRows(0)("DisplayText") & " "

                            ' Here filled means a value greater than zero, so "0" counts as
                            ' unselected; the comparison is late bound, and a value that cannot be
                            ' converted to a number raises an exception.
                            If Not IsDBNull(selecteRows(0)("FieldValue")) AndAlso selecteRows(0)("FieldValue") > 0 Then
                                filledDisplayNames = filledDisplayNames & selecteRows(0)("DisplayText") & " "
                                filledCount = filledCount + 1
                            End If
                        End If
                    Next

                    If Not displayNames Is Nothing Then
                        ' For example, a group with fields X and Y: neither above 0 lists both
                        ' display names under "None"; both above 0 lists the selected names under
                        ' "Multiple"; exactly one adds nothing.
                        If filledCount = 0 Then
                            noneSelectedItems = noneSelectedItems & " - '" & title & "' - (" & displayNames.Trim().Replace(" ", ", ") & ")" & vbCrLf
                        ElseIf filledCount > 1 Then
                            multipleSelectedItems = multipleSelectedItems & " - '" & title & "' - (" & filledDisplayNames.Trim().Replace(" ", ", ") & ")" & vbCrLf
                        Else
                        End If
                    End If
                End If
            Next
        End If

        ' The none-selected section always comes before the multiple-selected section when both
        ' are present.
        If Not noneSelectedItems Is Nothing Then
            errorMsg = errorMsg & "None have been selected for; " & vbCrLf & noneSelectedItems
        End If

        If Not multipleSelectedItems Is Nothing Then
            errorMsg = errorMsg & "Multiple have been selected for; " & vbCrLf & multipleSelectedItems
        End If
        Return errorMsg
    End Function

    ''' <summary>
    ''' Same accumulation pattern as the other loop-based checks, but each detail runs
    ''' verifyMinimumValue.
    ''' </summary>
    Public Function VerifyMinimumValue() As String
        VerifyMinimumValue = String.Empty
        Dim tempAuxilary As AuxiliaryDetail
        For Each tempAuxilary In Me.auxiliaryDetailsCollection
            If Not tempAuxilary.verifyMinimumValue() Then
                Dim myBilling As Billing = CType(tempAuxilary.billingCollection(1), Billing)
                VerifyMinimumValue = VerifyMinimumValue & " " & myBilling.getSubCatTitle

            End If
        Next
    End Function

    ''' <summary>
    ''' Rebuilds all state for the given PrimaryID. Any runtime error jumps to Err, shows a message
    ''' box and returns False, because LoadRecord is only assigned at the end. Success holds just
    ''' the result of the last loader that ran.
    ''' </summary>
    Public Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef Data As DataSet = Nothing) As Boolean
        On Error GoTo Err
        Dim Success As Boolean

        ' Fresh collections drop every item of the previously loaded record before the loaders
        ' fill them again.
        Fields = New Collection
        primaryDetailsCollection = New Collection
        commonDetailsCollection = New Collection
        auxiliaryDetailsCollection = New Collection
        assignmentDrawingCollection = New Collection

        ' The two queries select the same columns and joins; the only difference is that the
        ' Locator branch passes Nothing instead of the caller's Data set.
        If UserCategoryID = guUserCategory.Locator Then
            Success = LoadFieldColectionFromSQL(ID, " SELECT tbCompletions_Primary.*, " & _
                                                " tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatus," & _
                                                "tbLogin_Users.LastName AS CompletedBy FROM tbCompletions_Primary  " & _
                                                " INNER JOIN tbAdmin_ExcavatorCopyStatus ON tbCompletions_Primary.ExcavatorCopyStatusID = " & _
                                                "  tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatusID" & _
                                                " LEFT JOIN tbLogin_Users ON tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID ", _
                                                 "PrimaryID", Fields, Nothing, Nothing)
        Else
            Success = LoadFieldColectionFromSQL(ID, "SELECT tbCompletions_Primary.*,  " & _
                                               "tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatus, " & _
                                               " tbLogin_Users.LastName AS CompletedBy FROM " & _
                                               " tbCompletions_Primary INNER JOIN tbAdmin_ExcavatorCopyStatus ON " & _
                                               " tbCompletions_Primary.ExcavatorCopyStatusID = tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatusID " & _
                                               " LEFT JOIN tbLogin_Users ON tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID ", _
                                                "PrimaryID", Fields, Nothing, Data)
        End If

        ' Must run before the three loaders below, which are handed these same lists.
        ClearAll()
        Success = LoadPrimaryDetailsSubCollection(ID, "tbCompletions_PrimaryDetails", "PrimaryID", "PrimaryDetailID", "PrimaryDetail", primaryDetailsCollection, primaryDetailsCategoryList, primaryDetailsSubCategoryList, Nothing, Data)
        Success = LoadCommonDetailsSubCollection(ID, "tbCompletions_CommonDetails", "PrimaryID", "CommonDetailID", "CommonDetail", commonDetailsCollection, commonDetailsCategoryList, commonDetailsSubCategoryList, Nothing, Data)
        Success = LoadAuxiliaryDetailsSubCollection(ID, "tbCompletions_AuxiliaryDetails", "PrimaryID", "AuxiliaryDetailID", "AuxiliaryDetail", auxiliaryDetailsCollection, billingCategoryList, billingSubCategoryList, Nothing, Data)

        ' AssignmentDrawings is cleared for every user, but drawings are reloaded only for
        ' Locators, so for other users assignmentDrawingCollection stays empty.
        AssignmentDrawings.ClearAll()
        If UserCategoryID = guUserCategory.Locator Then
            Success = LoadSubCollection(ID, "tbCompletions_AssignmentDetailDrawings", "PrimaryID", "DrawingID", "AssignmentDrawings", assignmentDrawingCollection, Nothing, Data)
        End If

        LoadRecord = Success

        Exit Function
' The message puts ID straight after "number" with no space, so ID 42 shows as "...primary ID
' number42".
Err:
        MsgBox("Error Looking up record for given primary ID number" & ID & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
    End Function


    ''' <summary>
    ''' Writes the main row only when its UPDATED flag is set, then the primary and common details,
    ''' and then the auxiliary details and drawings. Success is overwritten by each call, so the
    ''' result reflects only the drawings update.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Try
            Dim Success As Boolean

            If CBool(GetFieldValue("UPDATED")) = True Then
                Success = UpdateFieldColectionFromTable("tbCompletions_Primary", "PrimaryID", Fields)
            End If

            Success = UpdateSubCollection(primaryDetailsCollection)
            Success = UpdateSubCollection(commonDetailsCollection)

            ' The change log is built from each billing's UPDATED flag and OriginalValue before
            ' the auxiliary collection is written below.
            Dim autoLogMessage As String = "Billing Updated - Double click here to view details:     " + vbCrLf + vbCrLf
            Dim autoLogCount As Integer = 0

            Dim tempAuxilary As AuxiliaryDetail
            For Each tempAuxilary In Me.auxiliaryDetailsCollection
                Dim tempBillings As Billing
                For Each tempBillings In tempAuxilary.billingCollection
                    If CBool(tempBillings.GetFieldValue("UPDATED")) = True Then
                        autoLogCount = autoLogCount + 1
                        autoLogMessage = autoLogMessage + "Updated " + tempBillings.getSubCatTitle + " - " + tempBillings.getValueDesc + ": " + tempBillings.GetFieldValue("OriginalValue") + " -> " + tempBillings.getValue + vbCrLf
                    End If
                Next
            Next
            If autoLogCount > 0 Then
                ' An autolog entry is created only when at least one billing was flagged, and it
                ' is tied to this record's AssignmentID and the current UserID.
                CreateNewAutolog(CInt(Me.GetFieldValue("AssignmentID")), UserID, 59, autoLogMessage, Now, False)
            End If
            Success = UpdateSubCollection(auxiliaryDetailsCollection)
            Success = UpdateSubCollection(assignmentDrawingCollection)

            Update = Success

        Catch ex As Exception
            ' Any exception returns False; writes completed before the failure are not undone
            ' here.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "Primary.Update: System was unable to complete the operation", "ERROR IN Primary.Update")
            End If
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Adds a drawing to this primary. Pending drawing edits are saved first, then the category is
    ''' checked, and an empty name defaults to the category's DrawingCategory. The drawing
    ''' collection is rebuilt only when ReloadDrawing is True.
    ''' </summary>
    Public Sub AddLocateDrawing(ByVal assignmentDrawingCategoryID As Integer, ByVal optionalName As String, _
                                Optional ByVal baseMapID As Integer = -1, Optional ByVal SourceFilePath As String = Nothing, Optional ByVal ReloadDrawing As Boolean = True)
        Dim Success As Boolean
        ' Saves pending edits before the add, because the collection is replaced by a fresh load
        ' afterwards and unsaved changes in it would be lost.
        Call UpdateSubCollection(assignmentDrawingCollection)
        Try
            Dim dt As DataTable = cnn.SelectTable("select * from tbAdmin_AssignmentDrawingCategories where assignmentDrawingCategoryID =" & assignmentDrawingCategoryID, True)
            ' An unknown category aborts before anything is added, and Exit Sub also skips the
            ' reload block.
            If dt.Rows.Count = 0 Then
                MsgBox("Error adding a new locate drawing, the submitted drawingcategoryID is invalid.  The addition has been aborted, the drawing was not added", MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
                Exit Sub
            End If

            ' In VB, Nothing = "" is True, so a Nothing name is also replaced by the category
            ' name.
            If optionalName = "" Then
                optionalName = dt.Rows(0).Item("DrawingCategory")
            End If
            Call AssignmentDrawings.AddDrawing(GetFieldValue("PrimaryID"), optionalName, assignmentDrawingCategoryID, baseMapID, SourceFilePath, ReloadDrawing)

        Catch
            ' A failed add only shows a message; the method still continues to the reload block.
            MsgBox("Error adding a new locate drawing the locate. Addition is not successful" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")

        End Try

        Try
            ' With ReloadDrawing False the in-memory collection is not rebuilt here, so it does
            ' not show the new drawing until something reloads it.
            If ReloadDrawing Then
                'Then we need to reload
                AssignmentDrawings.ClearAll()
                assignmentDrawingCollection = New Collection
                Success = LoadSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_AssignmentDetailDrawings", "PrimaryID", "DrawingID", "AssignmentDrawings", assignmentDrawingCollection, Nothing, Nothing)
            End If
        Catch ex As Exception
            MsgBox("Error reintizialing the drawing collection for this locate.  " & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
        End Try

    End Sub

    ''' <summary>
    ''' Saves pending drawing edits, deletes the drawing row and then its LocatingFor rows, and
    ''' reloads the collection. False is returned only when a delete throws; a failed reload still
    ''' returns True.
    ''' </summary>
    Public Function DeleteDrawingFromLocate(ByVal DrawingID As Integer) As Boolean
        Dim Success As Boolean
        Call UpdateSubCollection(assignmentDrawingCollection)
        Try
            cnn.ExecuteNonQuery("delete from tbCompletions_AssignmentDetailDrawings where drawingID =" & DrawingID)
            ' If the first delete succeeds and this one throws, the drawing row is already gone,
            ' its LocatingFor rows remain, and the method returns False.
            cnn.ExecuteNonQuery("delete from tbCompletions_AssignmentDetailDrawingsLocatingFor where drawingID =" & DrawingID)
        Catch
            MsgBox("Error, unable to delete the drawing.  Function will abort, and no drawing with be deleted" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "UNABLE TO COMPLETE OPERATION")
            Return False
        End Try
        Try
            'Then we need to reload
            AssignmentDrawings.ClearAll()
            assignmentDrawingCollection = New Collection
            Success = LoadSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_AssignmentDetailDrawings", "PrimaryID", "DrawingID", "AssignmentDrawings", assignmentDrawingCollection, Nothing, Nothing)
        Catch ex As Exception
            MsgBox("Error reintizialing the drawing collection for this locate.  " & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
        End Try
        Return True
    End Function

    Public Sub AddAuxilaryDetail(ByVal utilityID As Integer)
        'this proceedure will take the utility and insert it in tbCompletions_Auxilarydetails.  Then it will get the bilings from 
        'tbAdmin_Utilities - tbAdmin_BillingCategories table, create new billing - 
        Dim Success As Boolean
        Dim Sql As String
        Dim NewKey As Long
        ' Pending auxiliary edits are saved before the collection is replaced by the reload at the
        ' end.
        Call UpdateSubCollection(auxiliaryDetailsCollection)
        Try
            Dim dt As DataTable = cnn.SelectTable("select * from tbAdmin_Utilities where utilityID =" & utilityID, True)
            ' An unknown utility aborts with a message, and Exit Sub also skips the final reload.
            If dt.Rows.Count = 0 Then
                MsgBox("Error adding a new locate auxilary detail, the submitted utilityID is invalid.  The addition has been aborted, the utility was not added", MsgBoxStyle.Critical, "ERROR ADDING UTILITY")
                Exit Sub
            End If

            Sql = String.Empty

            ' bFieldAdded is 1 only when a Locator adds the utility; the deletion methods later
            ' use this flag to decide whether a Locator may remove it.
            If UserCategoryID = guUserCategory.Locator Then
                Sql = "insert into tbCompletions_AuxiliaryDetails (PrimaryID,UtilityID,bFieldAdded) values (" & CInt(Me.GetFieldValue("PrimaryID")) & "," & utilityID & ",1)"
            Else
                Sql = "insert into tbCompletions_AuxiliaryDetails (PrimaryID,UtilityID,bFieldAdded) values (" & CInt(Me.GetFieldValue("PrimaryID")) & "," & utilityID & ",0)"
            End If

            ' NewKey is passed to the billing creation step below as the key of the new auxiliary
            ' detail row.
            NewKey = cnn.InsertWithNewKey(Sql)

            If UserCategoryID = guUserCategory.Locator Then
                modUpload.modUpload_AddNewAuxilaryBillingRecords(NewKey, utilityID, True)
            Else
                modUpload.modUpload_AddNewAuxilaryBillingRecords(NewKey, utilityID, False)
            End If

            'add locate related prime details
            Dim utilityType As Int32 = dt.Rows(0).Item("UtilityType")
            ' Counts this primary's auxiliary details whose utility has the same UtilityType,
            ' including the row just inserted. Adding a first utility of a type gives 1 and
            ' inserts the type's primary detail fields; adding a second gives 2 and skips them.
            Dim currentUtilityCount As Int32 = cnn.SelectScalar("Select count(*) FROM tbAdmin_Utilities join tbCompletions_AuxiliaryDetails USING (UtilityID) WHERE UtilityType = " & utilityType & " AND PrimaryID = " & CInt(Me.GetFieldValue("PrimaryID")), True)
            If currentUtilityCount <= 1 Then
                ' Selects every primary detail field in the categories linked to this utility's
                ' UtilityType.
                Sql = "SELECT tbAdmin_Utilities.UtilityID, tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID, tbAdmin_PrimaryDetailFields.FieldTypeID " & _
                                  " FROM tbAdmin_Utilities INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_Utilities.UtilityType = tbAdmin_PrimaryDetailsCategories.UtilityType" & _
                                  " INNER JOIN tbAdmin_PrimaryDetailFields ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID" & _
                         " WHERE tbAdmin_Utilities.UtilityID= " & utilityID

                Dim dtPrimary As DataTable = cnn.SelectTable(Sql, True)
                Dim drPrimary As DataRow

                For Each drPrimary In dtPrimary.Rows
                    Dim SqlInsert As String = String.Empty
                    If UserCategoryID = guUserCategory.Locator Then
                        ' For Locators, fields with FieldTypeID 2 start with an empty string and
                        ' all others start with 0. Rows for other users get no FieldValue and a
                        ' bFieldAdded of 0.
                        If drPrimary("FieldTypeID") = 2 Then
                            SqlInsert = "insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,FieldValue,bFieldAdded) values (" & CInt(Me.GetFieldValue("PrimaryID")) & "," & drPrimary("PrimaryDetailsFieldID") & ",'" & String.Empty & "',1)"
                        Else
                            SqlInsert = "insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,FieldValue,bFieldAdded) values (" & CInt(Me.GetFieldValue("PrimaryID")) & "," & drPrimary("PrimaryDetailsFieldID") & "," & "0,1)"
                        End If
                    Else
                        SqlInsert = "insert into tbCompletions_PrimaryDetails (PrimaryID,PrimaryDetailsFieldID,bFieldAdded) values (" & CInt(Me.GetFieldValue("PrimaryID")) & "," & drPrimary("PrimaryDetailsFieldID") & "," & "0)"
                    End If

                    cnn.ExecuteNonQuery(SqlInsert)
                Next
            End If
        Catch ex As Exception
            ' Rows already inserted before an exception stay in the database; only a message is
            ' shown.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.SetupDetailDataGrid: System was unable to complete the operation", "ERROR IN frmCompletions.SetupDetailDataGrid")
            End If

            MsgBox("Error adding a new locate drawing the locate. Addition is not successful" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
        End Try

        'Reintitialize the utility/billing collection so everything matches what is actually in the databse
        Try
            ' Only the auxiliary collection and the billing lists are rebuilt here, so primary
            ' detail rows inserted above appear in primaryDetailsCollection only after another
            ' load.
            Me.ClearBilling()
            auxiliaryDetailsCollection = New Collection
            Success = LoadAuxiliaryDetailsSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_AuxiliaryDetails", "PrimaryID", "AuxiliaryDetailID", "AuxiliaryDetail", auxiliaryDetailsCollection, billingCategoryList, billingSubCategoryList, Nothing, Nothing)
        Catch ex As Exception
            MsgBox("Error reintizialing the collections after utility addition.  " & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR ADDING DRAWING")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the utility that owns the given billing row. Non-Locators may always delete;
    ''' Locators only when the utility has bFieldAdded set. The method returns True even when a
    ''' Locator's delete is refused, and False when the billing is missing or an exception occurs.
    ''' </summary>
    Public Function DeleteUtilityFromLocate(ByVal billingID As Integer) As Boolean
        Dim Success As Boolean
        Dim AuxiliaryDetailID As Integer

        Try
            Call UpdateSubCollection(auxiliaryDetailsCollection)
            Dim dt As DataTable = cnn.SelectTable("select * from tbCompletions_Billing where BillingID =" & billingID, True)
            If dt.Rows.Count = 0 Then
                MsgBox("Unable to delete the auxilaryDetail.  There is no record in the database that corresponds to the provided billingID number.  Function will abort, and no utility with be deleted", MsgBoxStyle.Critical, "UNABLE TO COMPLETE OPERATION")
                Return False
            End If
            ' The billing row is used only to find its AuxiliaryDetailID; the utility itself is
            ' read from that auxiliary row below.
            AuxiliaryDetailID = CInt(dt.Rows(0).Item("AuxiliaryDetailID"))
            'now, if we get the bFieldAdded value from the database. We'll delete the utility only if it was a field added utility (i.e. both tables have a funny checkbox value 
            Dim FieldAdded As Boolean
            Dim AuxiliaryUtilityID As Integer

            FieldAdded = True
            If UserCategoryID = guUserCategory.Locator Then
                FieldAdded = cnn.SelectScalar("select bFieldAdded from tbCompletions_AuxiliaryDetails where AuxiliaryDetailID =" & AuxiliaryDetailID, True).result
            End If
            If FieldAdded Then
                ' Removes the auxiliary row, its billings, and the LocatingFor rows for this
                ' utility on this primary's drawings.
                AuxiliaryUtilityID = CInt(cnn.SelectScalar("Select UtilityID from tbCompletions_AuxiliaryDetails Where AuxiliaryDetailID = " & AuxiliaryDetailID, True))

                cnn.ExecuteNonQuery("delete from tbCompletions_AuxiliaryDetails where AuxiliaryDetailID =" & AuxiliaryDetailID)
                cnn.ExecuteNonQuery("delete from tbCompletions_Billing where AuxiliaryDetailID =" & AuxiliaryDetailID)

                Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))
                Dim UtilityType As Integer

                'Delete all JUMP drawing related stuff
                cnn.ExecuteNonQuery("Delete From tbCompletions_AssignmentDetailDrawingsLocatingFor Where UtilityCatID = " & AuxiliaryUtilityID & " And DrawingID In (Select DrawingID From tbCompletions_AssignmentDetailDrawings WHERE PrimaryID = " & PrimaryID & ")")

                UtilityType = CInt(cnn.SelectScalar("Select UtilityType From tbAdmin_Utilities Where UtilityID = " & AuxiliaryUtilityID, True))

                ' The count is of admin utilities sharing the type across the whole system, not on
                ' this locate. Primary detail rows are removed only when exactly one utility has
                ' the type; a type shared by three utilities keeps its rows.
                If cnn.SelectScalar("Select Count(*) From tbAdmin_Utilities Where UtilityType = " & UtilityType, True).result = 1 Then
                    Dim PrimaryFields As DataTable
                    PrimaryFields = cnn.SelectTable("Select PrimaryDetailsFieldID from tbCompletions_PrimaryDetails Join tbAdmin_PrimaryDetailFields Using (PrimaryDetailsFieldID) JOIN tbAdmin_PrimaryDetailsCategories Using (PrimaryDetailCategoryID) Join tbAdmin_Utilities using (UtilityType) Where UtilityID = " & AuxiliaryUtilityID & " And PrimaryID = " & PrimaryID, True)

                    For Each row As DataRow In PrimaryFields.Rows
                        cnn.ExecuteNonQuery("Delete From tbCompletions_PrimaryDetails where PrimaryDetailsFieldID = " & row(0) & " AND PrimaryID = " & PrimaryID)
                    Next

                End If
            Else
                MsgBox("Error, cannot delete the utility from the system since it is not a field " & vbCrLf & "added utility.  You must complete all utilities assigned by the orginal " & vbCrLf & "ticket, but you may remove ones you have added yourself. The delete " & vbCrLf & "operation has been aborted, and the utility will not be removed.", MsgBoxStyle.Critical, "UNABLE TO COMPLETE OPERATION")
            End If

            ' Reached both after a deletion and after a refused one, so the collections are
            ' rebuilt in either case.
            Me.ClearBilling()
            auxiliaryDetailsCollection = New Collection
            Success = LoadAuxiliaryDetailsSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_AuxiliaryDetails", "PrimaryID", "AuxiliaryDetailID", "AuxiliaryDetail", auxiliaryDetailsCollection, billingCategoryList, billingSubCategoryList, Nothing, Nothing)

            primaryDetailsCollection = New Collection
            Success = LoadPrimaryDetailsSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_PrimaryDetails", "PrimaryID", "PrimaryDetailID", "PrimaryDetail", primaryDetailsCollection, primaryDetailsCategoryList, primaryDetailsSubCategoryList, Nothing, Nothing)

            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, ": System was unable to complete the operation", "ERROR IN ")
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes by UtilityID within this primary and needs exactly one matching auxiliary row.
    ''' Unlike DeleteUtilityFromLocate, a refused delete returns False.
    ''' </summary>
    Public Function DeleteUtilityFromLocateWithID(ByVal UtilityID As Integer, ByVal CallTypeID As Integer, ByVal RequestNumber As String) As Boolean
        Dim Success As Boolean
        Dim AuxiliaryDetailID As Integer
        Try
            Dim PrimaryID As Integer = CInt(Me.GetFieldValue("PrimaryID"))
            Dim dt As DataTable = cnn.SelectTable("Select AuxiliaryDetailID, bFieldAdded From tbCompletions_AuxiliaryDetails Where UtilityID = " & UtilityID & " And PrimaryID = " & PrimaryID, True)

            If dt.Rows.Count <> 1 Then
                MsgBox("Unable to delete the auxilaryDetail.  There is no record in the database that corresponds to the provided billingID number.  Function will abort, and no utility with be deleted", MsgBoxStyle.Critical, "UNABLE TO COMPLETE OPERATION")
                Return False
            End If

            'now, if we get the bFieldAdded value from the database. We'll delete the utility only if it was a field added utility (i.e. both tables have a funny checkbox value 
            Dim FieldAdded As Boolean
            Dim AuxiliaryUtilityID As Integer

            FieldAdded = True
            ' The bFieldAdded check applies only to Locators on calls that are not PrivateCall or
            ' SewerLateral and whose RequestNumber does not start with "3". Because And does not
            ' short-circuit, RequestNumber.Substring runs for every Locator, and an empty or
            ' Nothing RequestNumber throws, which the Catch turns into False.
            If UserCategoryID = guUserCategory.Locator AndAlso
                (CallTypeID <> CallType.PrivateCall And
                CallTypeID <> CallType.SewerLateral And
                Not RequestNumber.Substring(0, 1) = "3") Then
                FieldAdded = CBool(dt.Rows(0).Item(1))
            End If

            If FieldAdded Then
                'get auxilary Detail ID
                AuxiliaryUtilityID = CInt(dt.Rows(0).Item(0))

                ' AuxiliaryUtilityID holds the AuxiliaryDetailID taken from column 0, so both
                ' deletes key on the auxiliary row.
                cnn.ExecuteNonQuery("delete from tbCompletions_AuxiliaryDetails where AuxiliaryDetailID =" & AuxiliaryUtilityID)
                cnn.ExecuteNonQuery("delete from tbCompletions_Billing where AuxiliaryDetailID =" & AuxiliaryUtilityID)
                'Delete all JUMP drawing related stuff
                cnn.ExecuteNonQuery("Delete From tbCompletions_AssignmentDetailDrawingsLocatingFor Where UtilityCatID = " & UtilityID & " And DrawingID In (Select DrawingID From tbCompletions_AssignmentDetailDrawings WHERE PrimaryID = " & PrimaryID & ")")

                ' Same rule as in DeleteUtilityFromLocate: primary detail rows go only when this
                ' utility is the only one of its type in tbAdmin_Utilities.
                Dim UtilityType As Integer = cnn.SelectScalar("Select UtilityType From tbAdmin_Utilities Where UtilityID = " & UtilityID, True)

                If cnn.SelectScalar("Select Count(*) From tbAdmin_Utilities Where UtilityType = " & UtilityType, True).result = 1 Then
                    Dim PrimaryFields As DataTable
                    PrimaryFields = cnn.SelectTable("Select PrimaryDetailsFieldID from tbCompletions_PrimaryDetails Join tbAdmin_PrimaryDetailFields Using (PrimaryDetailsFieldID) JOIN tbAdmin_PrimaryDetailsCategories Using (PrimaryDetailCategoryID) Join tbAdmin_Utilities using (UtilityType) Where UtilityID = " & UtilityID & " And PrimaryID = " & PrimaryID, True)

                    For Each row As DataRow In PrimaryFields.Rows
                        cnn.ExecuteNonQuery("Delete From tbCompletions_PrimaryDetails where PrimaryDetailsFieldID = " & row(0) & " AND PrimaryID = " & PrimaryID)
                    Next
                End If
            Else
                'Dont allow removal of any utility that is not field added
                MsgBox("Error, cannot delete the utility from the system since it is not a field " & vbCrLf & "added utility.  You must complete all utilities assigned by the orginal " & vbCrLf & "ticket, but you may remove ones you have added yourself. The delete " & vbCrLf & "operation has been aborted, and the utility will not be removed.", MsgBoxStyle.Critical, "UNABLE TO COMPLETE OPERATION")
                Return False
            End If

            ' Rebuilds the auxiliary and primary detail collections so they match the rows just
            ' deleted.
            Me.ClearBilling()
            auxiliaryDetailsCollection = New Collection
            primaryDetailsCollection = New Collection
            Success = LoadAuxiliaryDetailsSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_AuxiliaryDetails", "PrimaryID", "AuxiliaryDetailID", "AuxiliaryDetail", auxiliaryDetailsCollection, billingCategoryList, billingSubCategoryList, Nothing, Nothing)

            primaryDetailsCollection = New Collection
            Success = LoadPrimaryDetailsSubCollection(GetFieldValue("PrimaryID"), "tbCompletions_PrimaryDetails", "PrimaryID", "PrimaryDetailID", "PrimaryDetail", primaryDetailsCollection, primaryDetailsCategoryList, primaryDetailsSubCategoryList, Nothing, Nothing)

            Return True
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, ": System was unable to complete the operation", "ERROR IN ")
            End If
            Return False
        End Try
    End Function

End Class
