' LocateObject keeps a record as a Collection of field values keyed by field name, together with
' an UPDATED entry that marks unsaved changes. Subclasses fill Fields when they load and check
' UPDATED in Update. The form helpers copy values between Fields and controls whose Name equals a
' field key, recursing into GroupBox and Panel containers. The grid helpers push each row's value
' cell into a detail object taken from another Collection by the row's ID cell. SetFieldValue
' turns "True" and "False" into "1" and "0" and sets UPDATED only when the stored value really
' changes.
Imports VelviDex

''' <summary>
''' ALL LOCATE OBJECTS OBJECTIFICATION USES LOCATE OBJECTS
''' </summary>
''' <remarks></remarks>
Friend MustInherit Class LocateObject
    ''' <summary>
    ''' Fields must be assigned by a load before any helper runs. Collection keys are
    ''' case-insensitive, and "UPDATED" and "OriginalValue" live here beside the real fields.
    ''' </summary>
    Public Fields As Collection
    Public MustOverride Function LoadRecord(ByVal ID As Integer, Optional ByRef data As DataSet = Nothing) As Boolean
    Public MustOverride Function Update() As Boolean

    ''' <summary>
    ''' Controls are matched by exact type name, so a control derived from TextBox or CheckBox is
    ''' skipped. Only controls whose Name is a field key are filled.
    ''' </summary>
    Public Function DisplayContentsToGroupBox(ByRef Panel As Control) As Boolean
        Try
            Panel.SuspendLayout()
            For Each ctrl As Control In Panel.Controls
                If ctrl.GetType().FullName = "System.Windows.Forms.TextBox" Or ctrl.GetType().FullName = "System.Windows.Forms.MaskedTextBox" Then
                    If DoesFieldExist(ctrl.Name) Then
                        ctrl.Text = GetFieldValue(ctrl.Name)
                    End If
                ElseIf ctrl.GetType().FullName = "System.Windows.Forms.CheckBox" Then
                    If DoesFieldExist(ctrl.Name) Then
                        Dim chk As CheckBox = ctrl

                        ' The field string is converted to Boolean: "1" or "True" checks the box
                        ' and "0" unchecks it. A value that cannot convert goes to the Catch and
                        ' ends the loop.
                        If GetFieldValue(ctrl.Name) Then
                            chk.Checked = True
                        Else
                            chk.Checked = False
                        End If
                    End If
                ElseIf ctrl.GetType().FullName = "System.Windows.Forms.GroupBox" Or ctrl.GetType().FullName = "System.Windows.Forms.Panel" Then
                    'recursively call so we can handle panels/subpanels/subgroupbox
                    DisplayContentsToGroupBox(ctrl)
                End If
            Next
            Panel.ResumeLayout()
        Catch ex As Exception
            ' Errors are reported only in reportError debug mode; in any other mode they are
            ' dropped.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.DisplayContentsToGroupBox: System was unable to complete the operation", "ERROR IN frmCompletions.DisplayContentsToGroupBox")
            End If
        Finally
        End Try
    End Function

    Public Function TransferInternalRemarks(ByRef textbox As TextBox) As Boolean
        ' There is no DoesFieldExist check here, so a missing key ends in SetFieldValue's error
        ' message.
        SetFieldValue(textbox.Name, textbox.Text)
    End Function

    Public Function TransferContentsFromGroupBox(ByRef Panel As Control) As Boolean
        ' These four named containers are skipped, both as the top-level panel and when reached by
        ' recursion.
        If Not (Panel.Name = "Frame2") And Not (Panel.Name = "gbMiscellaneousDetails") And Not (Panel.Name = "frmCompletions_ExcavatorDetails") And Not (Panel.Name = "gBoxPolygons") Then
            For Each ctrl As Control In Panel.Controls
                If ctrl.GetType().FullName = "System.Windows.Forms.TextBox" Then
                    If DoesFieldExist(ctrl.Name) Then
                        SetFieldValue(ctrl.Name, ctrl.Text)
                    End If
                ElseIf ctrl.GetType().FullName = "System.Windows.Forms.CheckBox" Then
                    Dim chk As CheckBox = ctrl
                    If DoesFieldExist(ctrl.Name) Then
                        ' CInt(True) is -1, so a checked box is stored as "-1" and an unchecked
                        ' one as "0".
                        SetFieldValue(ctrl.Name, CInt(chk.Checked))
                    End If
                ElseIf ctrl.GetType().FullName = "System.Windows.Forms.GroupBox" Or ctrl.GetType().FullName = "System.Windows.Forms.Panel" Then
                    'recursively call so we can handle panels/subpanels/subgroupbox
                    TransferContentsFromGroupBox(ctrl)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' This differs from TransferContentsFromGroupBox in three ways: it excludes no container, it
    ''' also copies MaskedTextBox controls, and it splits txtFullAddress.
    ''' </summary>
    Public Function TransferPrivatesContentsFromGroupBox(ByRef Panel As Control) As Boolean
        For Each ctrl As Control In Panel.Controls
            If ctrl.Name = "txtFullAddress" Then
                Try
                    ' "123 Main St" gives StartHouseNumber "123" and LocateAddress "Main St".
                    ' With no space, StartHouseNumber gets the whole text and LocateAddress
                    ' is set to an empty string.
                    Dim temp As String() = ctrl.Text.Split(" ")
                    ' An empty address splits to {""}, so StartHouseNumber becomes "". The address
                    ' control is still copied below if its own name is a field.
                    SetFieldValue("StartHouseNumber", temp(0))
                    SetFieldValue("LocateAddress", If(temp.Length > 1, ctrl.Text.Remove(0, temp(0).Length + 1), String.Empty))
                Catch ex As Exception
                End Try
            End If
            If ctrl.GetType().FullName = "System.Windows.Forms.TextBox" Then
                If DoesFieldExist(ctrl.Name) Then SetFieldValue(ctrl.Name, ctrl.Text)
            ElseIf ctrl.GetType().FullName = "System.Windows.Forms.MaskedTextBox" Then
                If DoesFieldExist(ctrl.Name) Then SetFieldValue(ctrl.Name, ctrl.Text)
            ElseIf ctrl.GetType().FullName = "System.Windows.Forms.CheckBox" Then
                Dim chk As CheckBox = ctrl
                If DoesFieldExist(ctrl.Name) Then SetFieldValue(ctrl.Name, CInt(chk.Checked))
            ElseIf ctrl.GetType().FullName = "System.Windows.Forms.GroupBox" Or ctrl.GetType().FullName = "System.Windows.Forms.Panel" Then
                'recursively call so we can handle panels/subpanels/subgroupbox
                TransferPrivatesContentsFromGroupBox(ctrl)
            End If
        Next
    End Function


    Public Function TransferContentsFromGridToSubCollection(ByRef grid As DataGridView, ByVal idColNum As Integer, ByVal valueColNum As Integer, ByRef details As Collection) As Boolean
        ' rowCounter is 1-based and is used only to name the failing row in the error message.
        Dim rowCounter As Integer = 1
        Try
            For Each row As DataGridViewRow In grid.Rows
                ' Rows whose value cell is Nothing are skipped, so they leave their detail objects
                ' unchanged.
                If row.Cells(valueColNum).Value IsNot Nothing Then
                    Call UpdateDetail(row, idColNum, valueColNum, details, grid.Name)
                End If
                rowCounter += 1
            Next
            Return True
        Catch ex As Exception
            MsgBox("Error transfering data from a details data grid to an associated sub collection object. The grid name was " & grid.Name & " and the row the error occurred on was " & rowCounter & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR IN TransferContentsFromGridToSubCollection")
            Exit Function
        End Try
    End Function

    Public Function UpdateDetail(ByRef row As DataGridViewRow, idColNum As Integer, valueColNum As Integer, ByRef details As Collection, gridName As String) As Integer
        Dim tmpLocateObject As LocateObject
        ' A row is taken up only when the column just left of the value column holds something.
        If row.Cells(valueColNum - 1).Value IsNot Nothing Then
            'bug fix, sometimes no update occurs with new focus logic if cursor is in last cell when clicking save button. That
            'causes the newly added detail to have no fieldvalue value.  This corrects that and allows save to function properly
            If row.Cells(valueColNum).Value Is Nothing Then
                row.Cells(valueColNum).Value = ""
            End If


            Try
                'acquire object
                tmpLocateObject = details(row.Cells(idColNum).Value)

                'update main drawing with asbuilt drawings
                With tmpLocateObject
                    If .DoesFieldExist("DrawingName") Then
                        ' Column 5 is a fixed position that supplies DrawingName.
                        .SetFieldValue("DrawingName", row.Cells(5).Value)
                    End If

                    If .DoesFieldExist("FieldValue") Then
                        ' EditedFormattedValue includes an edit not yet committed. For a checkbox
                        ' it is a Boolean, which reaches SetFieldValue as "True" and is stored as
                        ' "1".
                        .SetFieldValue("FieldValue", row.Cells(valueColNum).EditedFormattedValue)
                    Else
                        MsgBox("Error, the details collection that populates the details grid " & gridName & " contains a object with " & " key of " & row.Cells(idColNum).Value & " that has a field collection with no value field.  This " & " means the record cannot be updated ", MsgBoxStyle.Critical, "ERROR: CORRUPTED DETAILS COLLECTION")
                    End If
                End With

            Catch ex As Exception
            End Try

        End If
    End Function

    'THESE ARE TIED TO FIELD COLLECTIONS
    Public Function DoesFieldExist(ByVal Key As String) As Boolean
        If Fields.Contains(Key) Then
            Return True
        End If
        Return False
    End Function

    Public Function GetFieldValue(ByVal Key As String) As String
        'look up value and return
        Try
            ' The stored value is returned as a String, so the Boolean UPDATED flag comes back as
            ' "True" or "False".
            Return Fields(Key)
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "GetFieldValue for Key: " & Key & "System was unable to complete the operation for " & Key, "ERROR IN GetFieldValue")
            End If
            ' A missing key gives an empty string, so callers cannot tell a missing field from an
            ' empty one.
            Return String.Empty
        End Try
    End Function

    Public Sub ReturnFieldNames()
        Dim i As Integer
        For i = 1 To Fields.Count
        Next
    End Sub

    ''' <summary>
    ''' Value is ByRef, so the "1" or "0" normalisation is written back to the caller's variable.
    ''' </summary>
    Public Sub SetFieldValue(ByVal Key As String, ByRef Value As String)
        Try
            If Value = "True" Then
                Value = "1"
            ElseIf Value = "False" Then
                Value = "0"
            End If
            ' If Key is missing this lookup throws and the outer Catch shows the message, leaving
            ' Fields unchanged.
            If Fields(Key) <> Value Then
                Try
                    'if the codes being compared are (False or 0) OR are (True and -1) respectively, then they are really equal
                    If Not ((Fields(Key) = "True" And Value = "-1") Or (Fields(Key) = "False" And Value = "0")) Then
                        ' A Collection cannot replace an item in place, so the key is removed and
                        ' added again, which moves it to the end.
                        Fields.Remove(Key)
                        Fields.Add(Value, Key)
                        Fields.Remove("UPDATED")
                        Fields.Add(True, "UPDATED")
                    End If

                Catch ex As Exception
                    ' If the equivalence check itself throws, the new value is written anyway and
                    ' the record is marked UPDATED.
                    Fields.Remove(Key)
                    Fields.Add(Value, Key)
                    Fields.Remove("UPDATED")
                    Fields.Add(True, "UPDATED")
                End Try
            End If
        Catch ex As Exception
            MsgBox("Unable to locate " & Key & " in the collection.  " & Me.GetType().FullName & " data cannot be set." & vbNewLine & Err.Description, MsgBoxStyle.Critical, "ERROR SETTING DATA")
        End Try
    End Sub

End Class
