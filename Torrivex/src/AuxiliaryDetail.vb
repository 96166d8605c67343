''' <summary>
''' Holds one auxiliary-detail record's fields and its collection of Billing entries, and checks
''' those entries against per-utility rules stored in tbAdmin_BillingRules. Each rule check looks up
''' the row for this record's UtilityID and a BillingRuleID from the enum, splits that row's
''' comma-separated Exceptions or Param column into a keyed Collection of category IDs, and then
''' walks billingCollection, comparing each entry's UtilityBillingCatID and value. The Boolean
''' checks report pass or fail, while the call-type checks return a message, or Nothing when the
''' entries pass. LoadRecord3 must run first, because it builds Fields and billingCollection, which
''' every check and Update read; Update writes both back.
''' </summary>
Friend Class AuxiliaryDetail
    Inherits LocateObject

    ''' <summary>
    ''' Each value is the BillingRuleID of a row in tbAdmin_BillingRules, cast with CInt straight
    ''' into the rule queries.
    ''' </summary>
    Private Enum BillingRules As Integer
        OnlyOne = 1
        MaxTwo = 2
        HasToBeFilled = 3
        NonEmergencyMarkedOrCleared = 4
        EmergencyHoursInMarkedOrCleared = 5
        MinimumValue = 6
    End Enum

    ''' <summary>
    ''' Replaced with a new Collection on each LoadRecord3 call, read as Billing items by every
    ''' check, and saved by Update.
    ''' </summary>
    Public billingCollection As Collection

    ''' <summary>
    ''' Passes when at most one entry with a positive value has a category outside the rule's
    ''' Exceptions list. Example: with Exceptions "4,7" and entries cat 3=2, cat 4=1, cat 9=1, cats
    ''' 3 and 9 are counted, which gives 2, so the check returns False. If this utility has no rule
    ''' row, the check returns True.
    ''' </summary>
    Public Function VerifyOnlyOneSelected() As Boolean
        Dim sSQL As String
        Dim data As DataTable
        Dim utilid = GetFieldValue("UtilityID")
        sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.OnlyOne) & " and UtilityID=" & utilid
        data = cnn.SelectTable(sSQL, True, False)

        If data.Rows.Count > 0 Then
            Dim badCategories As String = data.Rows(0)("Exceptions").ToString
            Dim bC As String() = badCategories.Split(",")
            Dim fdata As Collection = New Collection
            For Each r As String In bC
                ' Each ID is both the item and its key, so later lookups go by key; a Collection
                ' rejects a duplicate key, so an ID repeated in the list raises an error here.
                fdata.Add(r, r)
            Next
            Dim billsOtherZero As Integer = 0
            For Each b As Billing In billingCollection
                If b.getValue > 0 Then
                    ' The lookup matches the category value's text against the split pieces
                    ' exactly as stored, and Split(",") keeps any spaces, so "4, 7" yields the key
                    ' " 7".
                    If Not fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        billsOtherZero = billsOtherZero + 1
                    End If
                End If
            Next
            ' Zero or one counted entry passes; two or more fails.
            If billsOtherZero > 1 Then
                Return False
            Else
                Return True
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Every entry whose category is in the HasToBeFilled rule's Param list must have a value of at
    ''' least 1, and the first one below 1 returns False. Example: with Param "12,15", an entry for
    ''' cat 15 with value 0 fails. An empty billingCollection or a missing rule passes. If anything
    ''' throws, the empty Catch falls through to the end of the function, which returns the Boolean
    ''' default, False.
    ''' </summary>
    Public Function VerifyFilledIn() As Boolean
        Try
            Dim sSQL As String
            Dim data As DataTable

            Dim utilid = GetFieldValue("UtilityID")
            sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.HasToBeFilled) & " and UtilityID=" & utilid
            data = cnn.SelectTable(sSQL, True, False)

            If Not IsNothing(data) AndAlso data.Rows.Count > 0 Then

                Dim required As String = data.Rows(0)("Param").ToString()
                Dim sfRequired As String() = required.Split(",")
                Dim fdata As Collection = New Collection

                For Each r As String In sfRequired
                    fdata.Add(r, r)
                Next

                Dim billCount As Integer = 0
                For Each b As Billing In billingCollection
                    If fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        If b.getValue < 1 Then
                            Return False
                        End If
                    End If
                Next

                Return True
            Else
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds the user-facing explanation from the Message columns of the two call-type rules.
    ''' checkEmergency decides which message goes in the "Only one of" line and which in the "Cannot
    ''' have" line: when it is True, the emergency message is the one-of list and the non-emergency
    ''' message is the forbidden one.
    ''' </summary>
    Public Function getInfoForVerifyCallTypeFeildsChecked(ByVal checkEmergency As Boolean) As String
        Dim nonEmergencyMoveOrClear As String = Nothing
        Dim emergencyMoveOrClear As String = Nothing
        Dim utilid = GetFieldValue("UtilityID")

        nonEmergencyMoveOrClear = cnn.SelectScalar("Select Message from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.NonEmergencyMarkedOrCleared) & " and UtilityID=" & utilid, True, False)

        emergencyMoveOrClear = cnn.SelectScalar("Select Message from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.EmergencyHoursInMarkedOrCleared) & " and UtilityID=" & utilid, True, False)
        Dim Error_ As String = vbCrLf & "Billing Information;" & vbCrLf & "This ticket requires you to have: " & vbCrLf

        If checkEmergency Then
            Error_ += " - Only one of " + emergencyMoveOrClear + " checked" & vbCrLf &
                    " - Cannot have " + nonEmergencyMoveOrClear + " checked" + vbCrLf
        Else
            Error_ += " - Only one of " + nonEmergencyMoveOrClear + " checked" & vbCrLf &
                    " - Cannot have " + emergencyMoveOrClear + " checked" + vbCrLf
        End If
        Return Error_
    End Function
    ''' <summary>
    ''' Uses the non-emergency rule, or the emergency rule when checkEmergency is set. It gathers
    ''' the descriptions of all listed entries into greenCategories and those with positive values
    ''' into redCategories, and returns on the second positive entry. After the loop, one positive
    ''' entry yields Nothing; none with requiresOne yields a "No required field" message; none for
    ''' utilities 21 through 25 without requiresOne yields a "must be selected" message; otherwise
    ''' Nothing.
    ''' </summary>
    Public Function VerifyCallTypeFeildsChecked(ByVal checkEmergency As Boolean, ByVal requiresOne As Boolean) As String
        Dim sSQL As String
        Dim data As DataTable
        Dim utilid = GetFieldValue("UtilityID")
        sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.NonEmergencyMarkedOrCleared) & " and UtilityID=" & utilid
        If checkEmergency Then
            sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.EmergencyHoursInMarkedOrCleared) & " and UtilityID=" & utilid
        End If
        data = cnn.SelectTable(sSQL, True, False)
        If Not data Is Nothing Then
            If data.Rows.Count > 0 Then
                Dim badCategories As String = data.Rows(0)("Param").ToString
                Dim bC As String() = badCategories.Split(",")
                Dim greenCategories As String = Nothing
                Dim redCategories As String = Nothing
                Dim fdata As Collection = New Collection
                For Each r As String In bC
                    fdata.Add(r, r)
                Next
                Dim foundGreen As Boolean = False
                Dim foundRed As Boolean = False
                For Each b As Billing In billingCollection
                    If fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        ' For a String, "= Nothing" is true for both Nothing and "", so the first
                        ' description starts the list and later ones are joined with ", ".
                        If greenCategories = Nothing Then
                            greenCategories = b.getValueDesc
                        Else
                            greenCategories += ", " & b.getValueDesc
                        End If

                        If b.getValue > 0 Then
                            'This billing has a value it should not have
                            If redCategories = Nothing Then
                                redCategories = b.getValueDesc
                            Else
                                redCategories += ", " & b.getValueDesc
                            End If
                            ' The first positive entry only sets the flag; reaching the Else means
                            ' this is the second one, and redCategories now names both.
                            If foundRed = False Then
                                foundRed = True
                            Else
                                ' utilid is compared numerically here, so utilities 21 through 25
                                ' inclusive get the "only one" wording. Example: utility 22 with
                                ' listed cats A=0, B=1, C=1 returns "Multiple fields have a value
                                ' when only one should have (B, C)".
                                If (requiresOne = False And (utilid >= 21 And utilid <= 25)) Then
                                    Return "Multiple fields have a value when only one should have (" & redCategories & ")"
                                End If
                                If requiresOne = False Then
                                    Return ("Multiple fields have a value when none should have any (" & redCategories & ")")
                                Else
                                    Return "More than one field has a value (" & redCategories & ")"
                                End If

                            End If
                        End If

                    End If

                Next
                ' Reached only with zero or one positive entry, because a second one has already
                ' returned.
                If (requiresOne And foundRed) Then
                    Return Nothing
                End If
                If ((Not requiresOne) And foundRed) Then
                    Return Nothing
                End If
                If (requiresOne And (Not foundRed)) Then
                    ' With requiresOne and nothing set, the message lists every candidate
                    ' description so the user can see what to fill in.
                    Return ("No required field has a value " & " (" + greenCategories & ")")
                End If
                ' For utilities 21 through 25, at least one listed field must have a value even
                ' when requiresOne is False.
                If (((Not requiresOne) And (Not foundRed)) And (utilid >= 21 And utilid <= 25)) Then
                    Return "One of the following fields must be selected" & " (" + greenCategories + ")"

                End If
                If (((Not requiresOne) And (Not foundRed))) Then
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The non-emergency rule may have several rows for one utility. The first row whose Exceptions
    ''' list contains CallTypeID is chosen, and that row's Param list becomes the candidate
    ''' categories. Exactly one candidate must have a positive value: a second positive entry
    ''' returns a "Multiple fields" message, and none returns a "No required field" message listing
    ''' the candidates.
    ''' </summary>
    Public Function VerifyCallTypePrimaryFeildsChecked(ByVal CallTypeID As Integer) As String
        Dim sSQL As String
        Dim data As DataTable
        Dim firstLoop As Boolean = True
        Dim badCategories As String() = Nothing
        Dim callTypeExceptions As Collection = New Collection
        Dim callTypeRow As Integer
        Dim utilid = GetFieldValue("UtilityID")
        sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.NonEmergencyMarkedOrCleared) & " and UtilityID=" & utilid
        data = cnn.SelectTable(sSQL, True, False)

        If Not data Is Nothing Then
            If data.Rows.Count > 0 Then
                For Each r As DataRow In data.Rows
                    ' Each row's Exceptions column is reloaded into the same collection, so a
                    ' row's keys must be cleared before the next row is tried.
                    badCategories = r("Exceptions").ToString.Split(",")
                    For Each i As String In badCategories
                        callTypeExceptions.Add(i, i)
                    Next
                    ' Contains takes a String key, so CallTypeID is converted to its text; 5
                    ' matches an Exceptions entry of "5" but not " 5".
                    If callTypeExceptions.Contains(CallTypeID) Then
                        ' Exit For keeps this row's keys in the collection, which is what the
                        ' Count test below relies on.
                        callTypeRow = data.Rows.IndexOf(r)
                        Exit For
                    Else
                        callTypeExceptions.Clear()
                    End If
                Next
                ' A count of zero means no row listed the call type. A fixed text is returned
                ' instead of Nothing, so callers that treat Nothing as a pass see a failure.
                If callTypeExceptions.Count = 0 Then
                    Return "NO BILLING RULE WITH APPROPRIATE CALL TYPE ID IN EXCEPTIONS"
                End If
                ' callTypeRow holds the index of the matched row, and that row's Param, rather
                ' than the first row's, supplies the categories.
                Dim categories As String = data.Rows(callTypeRow)("Param").ToString
                Dim cc As String() = categories.Split(",")
                Dim greenCategories As String = Nothing
                Dim redCategories As String = Nothing
                Dim foundRed As Boolean = False
                Dim fdata As Collection = New Collection

                For Each r As String In cc
                    fdata.Add(r, r)
                Next


                For Each b As Billing In billingCollection
                    If fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        If greenCategories = Nothing Then
                            greenCategories = b.getValueDesc
                        Else
                            greenCategories += ", " & b.getValueDesc
                        End If

                        If b.getValue > 0 Then
                            'This billing has a value it should not have
                            If redCategories = Nothing Then
                                redCategories = b.getValueDesc
                            Else
                                redCategories += ", " & b.getValueDesc
                            End If
                            If foundRed = False Then
                                foundRed = True
                            Else
                                If firstLoop = True Then
                                    Return "Multiple fields have a value when only one should have (" & redCategories & ")"
                                End If
                            End If
                        End If

                    End If
                Next
                ' When no candidate has a value, the message names every candidate description.
                If firstLoop = True And foundRed = False Then
                    Return "No required field has a value, one of the following fields must be selected" & " (" + greenCategories + ")"
                End If
                Return Nothing
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Mirrors the primary check but uses the emergency rule. For the row matching CallTypeID,
    ''' every category in its Param list must be zero, and the first positive entry returns a
    ''' message naming it.
    ''' </summary>
    Public Function VerifyCallTypeSecondaryFeildsChecked(ByVal CallTypeID As Integer) As String
        Dim sSQL As String
        Dim data As DataTable
        Dim firstLoop As Boolean = True
        Dim badCategories As String() = Nothing
        Dim callTypeExceptions As Collection = New Collection
        Dim callTypeRow As Integer
        Dim utilid = GetFieldValue("UtilityID")
        sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.EmergencyHoursInMarkedOrCleared) & " and UtilityID=" & utilid
        data = cnn.SelectTable(sSQL, True, False)
        If Not data Is Nothing Then
            If data.Rows.Count > 0 Then
                For Each r As DataRow In data.Rows
                    badCategories = r("Exceptions").ToString.Split(",")
                    For Each i As String In badCategories
                        callTypeExceptions.Add(i, i)
                    Next
                    If callTypeExceptions.Contains(CallTypeID) Then
                        callTypeRow = data.Rows.IndexOf(r)
                        Exit For
                    Else
                        callTypeExceptions.Clear()
                    End If
                Next
                If callTypeExceptions.Count = 0 Then
                    Return "NO BILLING RULE WITH APPROPRIATE CALL TYPE ID IN EXCEPTIONS"
                End If

                Dim categories As String = data.Rows(callTypeRow)("Param").ToString()
                Dim cc As String() = categories.Split(",")
                Dim greenCategories As String = Nothing
                Dim redCategories As String = Nothing
                Dim fdata As Collection = New Collection

                For Each r As String In cc
                    fdata.Add(r, r)
                Next

                For Each b As Billing In billingCollection
                    If fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        If greenCategories = Nothing Then
                            greenCategories = b.getValueDesc
                        Else
                            greenCategories += ", " & b.getValueDesc
                        End If

                        If b.getValue > 0 Then
                            'This billing has a value it should not have
                            If redCategories = Nothing Then
                                redCategories = b.getValueDesc
                            Else
                                redCategories += ", " & b.getValueDesc
                            End If
                            If firstLoop = True Then
                                ' The check returns on the first positive entry, so redCategories
                                ' holds only that one description when the message is built.
                                Return "One or more fields have a value when none should have any" & " (" & redCategories & ")"
                            End If
                        End If

                    End If
                Next
                Return Nothing
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Entries with a positive value outside the Exceptions list are counted, and their category
    ''' IDs are recorded in dbf. When more than one is found, every recorded ID must appear in the
    ''' Param list. Example: with Exceptions "1" and Param "3,4", positive cats 3 and 4 pass, while
    ''' 3 and 8 fail. A single positive entry passes whatever its category. The count itself is not
    ''' capped, so three positive entries all in Param also pass.
    ''' </summary>
    Public Function VerifyOnlyTwoSelected() As Boolean
        Dim sSQL As String
        Dim data As DataTable
        Dim utilid = GetFieldValue("UtilityID")
        sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.MaxTwo) & " And UtilityID=" & utilid
        data = cnn.SelectTable(sSQL, True, False)

        If data.Rows.Count > 0 Then
            Dim badCategories As String = data.Rows(0)("Exceptions").ToString
            Dim bC As String() = badCategories.Split(",")
            Dim fdata As Collection = New Collection
            For Each r As String In bC
                fdata.Add(r, r)
            Next

            Dim categories As String = data.Rows(0)("Param").ToString()
            Dim cc As String() = categories.Split(",")
            Dim dfdata As Collection = New Collection
            For Each r As String In cc
                dfdata.Add(r, r)
            Next

            Dim dbf = New Collection

            Dim billsOtherZero As Integer = 0
            For Each b As Billing In billingCollection
                If b.getValue > 0 Then
                    If Not fdata.Contains(b.GetFieldValue("UtilityBillingCatID")) Then
                        ' dbf is keyed by category ID, so two positive entries with the same
                        ' category raise a duplicate-key error from Add.
                        dbf.Add(b.GetFieldValue("UtilityBillingCatID"), b.GetFieldValue("UtilityBillingCatID"))
                        billsOtherZero = billsOtherZero + 1
                    End If
                End If
            Next
            If billsOtherZero > 1 Then
                ' Each stored ID is converted to Integer, and Contains turns it back into text for
                ' the key lookup, so IDs must be numeric.
                For Each s As Integer In dbf
                    If Not dfdata.Contains(s) Then
                        Return False
                    End If
                Next
                Return True
            Else
                Return True
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' No rule row is read here. FieldValue is summed over entries whose FieldTypeCat is MARKED or
    ''' CLEARED, and the check passes when no such entry exists or the sum is exactly 1. Example:
    ''' MARKED 1 with CLEARED 0 passes; MARKED 1 with CLEARED 1 gives 2 and fails; MARKED entries
    ''' that are all 0 give 0 and fail.
    ''' </summary>
    Public Function VerifyMarkedOrClearedIsDoneIfRequired() As Boolean
        Dim categoryTotal = 0
        Dim found = False
        Dim foundOne = False
        Dim catTypeCat As String
        Dim dimVal As String

        For Each dim1 As Billing In billingCollection
            dimVal = dim1.GetFieldValue("FieldValue")
            catTypeCat = dim1.GetFieldValue("FieldTypeCat")


            If catTypeCat = "MARKED" Or catTypeCat = "CLEARED" Then
                found = True
            End If

            ' Only the exact text "0" is skipped; any other text reaches CInt, which raises an
            ' error for non-numeric values.
            If dimVal <> "0" Then
                If catTypeCat = "MARKED" Or catTypeCat = "CLEARED" Then
                    categoryTotal = categoryTotal + CInt(dimVal)
                End If

                If catTypeCat = "N/A" Then
                    foundOne = True
                End If
            End If
        Next

        If found = False Or categoryTotal = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' An empty billingCollection returns False unless bFieldRemoved is 1.
    ''' </summary>
    Public Function verifyNotEmpty() As Boolean
        'function that checks if there's billing entered
        '-- unless this field is removed
        If Me.Fields("bFieldRemoved") = 1 Then
            Return True
        End If
        Dim foundOne = False
        Dim foundMarkedCleared = False
        Dim dimVal As String
        Dim catTypeCat As String
        For Each dim1 As Billing In billingCollection
            dimVal = dim1.GetFieldValue("FieldValue")
            catTypeCat = dim1.GetFieldValue("FieldTypeCat")
            ' Any FieldValue other than the exact text "0" counts as billing entered, whatever its
            ' category.
            If dimVal <> "0" Then
                foundOne = True
            End If
        Next

        Return foundOne
    End Function

    ''' <summary>
    ''' The rule's Param holds "categoryID,minimum". An entry of that category fails when its value
    ''' is above zero but below the minimum, and zero is allowed as "not billed". Example: with
    ''' Param "17,2.5", a value of 1 fails, while 0 or 3 passes.
    ''' </summary>
    Public Function verifyMinimumValue() As Boolean
        Try
            Dim sSQL As String
            Dim data As DataTable
            Dim utilid = GetFieldValue("UtilityID")
            sSQL = "Select * from tbAdmin_BillingRules where BillingRuleID=" & CInt(BillingRules.MinimumValue) & " and UtilityID=" & utilid
            data = cnn.SelectTable(sSQL, True, False)
            If Not IsNothing(data) AndAlso data.Rows.Count > 0 Then
                ' A Param without a comma, or a minimum that is not numeric, throws here; the
                ' empty Catch then lets the function end with the default, False.
                Dim minValueField As String = data.Rows(0)("Param").ToString().Split(",")(0)
                ' Double.Parse uses the current culture, so the decimal separator stored in Param
                ' must match it.
                Dim minValue As Double = Double.Parse(data.Rows(0)("Param").ToString().Split(",")(1))
                Dim cnt = 0
                For Each b As Billing In billingCollection
                    If minValueField = b.GetFieldValue("UtilityBillingCatID") Then
                        If b.getValue < minValue And Not (b.getValue = 0) Then
                            Return False
                        End If
                    End If
                Next
                Return True

            Else
                Return True
            End If

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, which converts to False for a Boolean; this record is filled through
    ''' LoadRecord3.
    ''' </summary>
    Public Overrides Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean

        Return Nothing
    End Function


    Function LoadRecord2(ByVal id As Integer, ByVal data As DataTable, ByVal i As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Resets Fields and billingCollection, loads row i of the data table into Fields as columns of
    ''' tbCompletions_AuxiliaryDetails keyed by AuxiliaryDetailID, then fills billingCollection from
    ''' BillingRows. categoryList and subCategoryList are passed on ByRef to the factory loader.
    ''' </summary>
    Function LoadRecord3(ByVal id As Integer, ByVal data As DataTable, ByVal i As Integer, ByVal BillingRows As Array, ByRef categoryList As ArrayList, ByRef subCategoryList As ArrayList) As Boolean
        ' Any error jumps to the handler, leaving whatever the collections already hold.
        On Error GoTo ErrorHandler
        Fields = New Collection
        Dim rVal As Boolean
        billingCollection = New Collection

        ' first load the collection of fields...this is just the fields that are associated with the record.  NOT THE VALUES!
        rVal = LocateObjectsFactory.LoadFieldColectionFromTable2(data, i, "tbCompletions_AuxiliaryDetails", "AuxiliaryDetailID", Fields)

        rVal = LocateObjectsFactory.LoadBillingSubCollection(BillingRows, billingCollection, categoryList, subCategoryList, Nothing)
        ' Exit Function keeps the normal path from running into the error handler.
        Exit Function

    ErrorHandler:
        ' Shows the id and the error text in a critical message box rather than raising the error
        ' to the caller.
        MsgBox("Error Looking up record for given Auxilary Detail ID number " & id & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERROR LOADING DATA")
    End Function

    ''' <summary>
    ''' Saves Fields only when the UPDATED field is set, and always saves billingCollection. The
    ''' result is True only when both saves that ran succeeded.
    ''' </summary>
    Public Overrides Function Update() As Boolean

        Dim rVal As Boolean = True
        If GetFieldValue("UPDATED") Then
            rVal = LocateObjectsFactory.UpdateFieldColectionFromTable("tbCompletions_AuxiliaryDetails", "AuxiliaryDetailID", Fields)
        End If

        ' The sub-collection call comes before "And rVal", and VB's And evaluates both sides, so
        ' billing entries are saved even when the field update failed.
        rVal = LocateObjectsFactory.UpdateSubCollection(billingCollection) And rVal
        Return rVal

    End Function

End Class
