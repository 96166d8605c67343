' Lets the user pick a region from a combo box and save either a new region or a new sub-region
' under an existing one, writing to tbAdmin_RegionList and tbAdmin_SubRegionsList through cnn. On
' load the combo is filled from the region table, and choosing an entry copies its name into the
' region text box. Saving validates, normalises both text boxes into RegionName and SubRegionName,
' then branches on whether that name already exists. After a save or exit the form calls back into
' PrivateLocate to refresh the caller's lists, clears that reference and closes.
Imports System.Data.SQLite
Imports System.Text
Imports VelviDex.CodeConstructionTools
Public Class frmLocateRegionManager
    ''' <summary>
    ''' Set only by PrepInput and read by every SQL builder below, so PrepInput must run before
    ''' RegionExists, AddRegion, UpdateRegion, UpdateSubRegion or SubRegionExists.
    ''' </summary>
    Private RegionName, SubRegionName As String
    ''' <summary>
    ''' Must be assigned by the caller before the save or exit buttons are used; both handlers
    ''' dereference it and then set it to Nothing in their Finally blocks.
    ''' </summary>
    Public PrivateLocate As iPrivateForm

    Private Sub frmLocateRegionManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateRegionList()
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from scratch, ordered by RegionDesc; setting SelectedIndex to 0 raises
    ''' SelectedIndexChanged, which copies the first region's name into txtRegion.
    ''' </summary>
    Private Function UpdateRegionList() As Boolean
        Try
            Dim dt As DataTable
            cbSelectRegion.Items.Clear()
            Dim SQLQuery = " SELECT *  FROM tbAdmin_RegionList order by RegionDesc"
            dt = cnn.SelectTable(SQLQuery, True, False)
            For Each row As DataRow In dt.Rows
                Dim ComboSelectRegion = New ComboItem
                ComboSelectRegion.ID = row("RegionID")
                ComboSelectRegion.name = (row("RegionDesc").ToString.Trim)
                cbSelectRegion.Items.Add(ComboSelectRegion)
            Next

            ' With an empty table nothing is selected, so btnSaveRegion finds no combo item and
            ' leaves RegionID at 0.
            If dt.Rows.Count <> 0 Then
                cbSelectRegion.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Outside reportError debug mode any exception here is swallowed and the combo is
            ' simply left as far as it got.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.UpdateRegionList: The system was unable to access the local database" & vbNewLine & _
                "and is unable to start up. Please contact your " & vbNewLine & "support administrator for assistance", "ERROR IN UpdateSelectionList")
            End If
        Finally

        End Try

    End Function

    Private Sub cbSelectRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectRegion.SelectedIndexChanged
        Try
            Dim comboItem As ComboItem
            ' If no item is selected the cast yields Nothing and reading ID throws, which lands in
            ' the Catch below.
            comboItem = CType(cbSelectRegion.SelectedItem, ComboItem)
            Dim ID As Integer = comboItem.ID
            Dim Name = comboItem.name
            txtRegion.Text = Name
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.cbSelectRegion_SelectedIndexChanged: System was unable to complete the operation", "ERROR IN frmUserManager.cbCustomers_SelectedIndexChanged")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when valid, otherwise one line per problem; only the region box is
    ''' checked, so an empty sub-region is handled later in UpdateRegion.
    ''' </summary>
    Private Function ValidateRegionForm() As String
        Dim sbMessage As New StringBuilder()
        If String.IsNullOrEmpty(txtRegion.Text.Trim) Then
            sbMessage.Append("Require customer name" & vbNewLine)
        End If
        Return sbMessage.ToString()
    End Function

    Private Function RegionExists(ByVal RegionName As String) As Boolean
        Try
            ' Matches on the upper-cased, quote-free name from PrepInput, so typing " north "
            ' looks for "NORTH".
            Dim sqlString As String = "SELECT RegionID FROM tbAdmin_RegionList WHERE tbAdmin_RegionList.RegionDesc='" & RegionName & "' LIMIT 1;"
            If cnn.SelectScalar(sqlString, True, False).result > 0 Then
                Return True
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.RegionExists: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try

        ' An exception also reaches here, which sends the save down the insert path.
        Return False
    End Function


    Private Sub btnSaveRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRegion.Click
        Dim validate As String = ValidateRegionForm()

        If Not String.IsNullOrEmpty(validate) Then
            MsgBox("Please correct the following error(s) " & vbNewLine & vbNewLine & validate, MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim comboItem As ComboItem
        comboItem = CType(cbSelectRegion.SelectedItem, ComboItem)
        ' Taken from the combo selection rather than from the typed name, and stays 0 when nothing
        ' is selected.
        Dim RegionID As Integer
        If Not IsNothing(comboItem) Then
            RegionID = comboItem.ID
        End If
        PrepInput()
        Try
            ' An existing name only gains a sub-region; an unknown name becomes a new region row.
            If RegionExists(RegionName) Then
                If UpdateRegion(RegionID) Then
                End If
            Else
                AddRegion()
            End If
            ' Runs whether or not UpdateRegion succeeded, so the form refreshes the caller and
            ' closes even after a "not completed" message.
            PrivateLocate.PopulateRegion()
            PrivateLocate.RefreshLocateRegionList()
            EmptyFileds()
            ExitForm()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.cmdSave_Click: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
            ' Cleared on success and failure alike.
            PrivateLocate = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a non-empty sub-region not already recorded for RegionID is inserted;
    ''' otherwise it shows a message and returns False.
    ''' </summary>
    Private Function UpdateRegion(ByVal RegionID As Integer) As Boolean
        Dim Result As Boolean = False
        Try
            If Not String.IsNullOrEmpty(SubRegionName) Then
                If Not SubRegionExists(RegionID) Then
                    UpdateSubRegion(RegionID)
                    UpdateRegionList()
                    Result = True
                Else
                    MsgBox(" The sub region " & SubRegionName & " already exists " & vbNewLine & _
                        " for the region " & RegionName & ".", vbOKOnly, "OPERATION NOT COMPLETED")
                End If
            Else
                MsgBox(" No updates perfomed please enter a sub region.", vbOKOnly, "OPERATION NOT COMPLETED")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.UpdateRegion: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try
        Return Result
    End Function

    Private Function AddRegion() As Boolean
        Dim SQLQuery As String = String.Empty
        Dim Result As Boolean = False
        Try
            SQLQuery = "INSERT INTO tbAdmin_RegionList (RegionDesc) " & _
                        "VALUES ('" & RegionName & "');"

            cnn.ExecuteNonQuery(SQLQuery)
            If Not String.IsNullOrEmpty(SubRegionName) Then
                ' Relies on the row just inserted holding the highest RegionID, as read by
                ' GetRecentRegionId.
                UpdateSubRegion(GetRecentRegionId)
            End If

            ' Runs even when no sub-region was typed, so the combo reflects the new region before
            ' the form closes.
            UpdateRegionList()
            Result = True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.AddRegion: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' On an exception the function ends without a Return and yields the Integer default of 0.
    ''' </summary>
    Private Function GetRecentRegionId() As Integer
        Try
            Dim sqlString As String = "SELECT MAX(RegionID) FROM tbAdmin_RegionList LIMIT 1;"
            Return cnn.SelectScalar(sqlString, True, False)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.AddRegion: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Always inserts a new sub-region row; callers decide beforehand whether one already exists.
    ''' </summary>
    Private Sub UpdateSubRegion(ByVal RegionId As Integer)
        Try
            Dim sqlString As String = "INSERT INTO tbAdmin_SubRegionsList (SubRegionDesc,RegionID) VALUES ('" _
                                      & SubRegionName & "'," & RegionId & ");"
            cnn.ExecuteNonQuery(sqlString)
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.AddRegion: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try
    End Sub

    Private Function SubRegionExists(ByVal RegionId As Integer) As Boolean
        Try
            Dim sqlString As String = "SELECT SubRegionID FROM tbAdmin_SubRegionsList WHERE tbAdmin_SubRegionsList.SubRegionDesc='" _
                                    & SubRegionName & "' AND RegionID = '" & RegionId & "' LIMIT 1;"
            If cnn.SelectScalar(sqlString, True, False).result > 0 Then
                Return True
            Else
                ' The Catch below falls through to the default False, so a failed lookup lets
                ' UpdateRegion attempt the insert.
                Return False
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.SubRegionExists: System was unable to complete the operation", "ERROR IN frmUserManager.cmdSave_Click")
            End If
        Finally
        End Try
    End Function

    Private Sub btnExitRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExitRegion.Click
        Try
            ' Only PopulateRegion is called on exit; RefreshLocateRegionList is called only after
            ' a save.
            PrivateLocate.PopulateRegion()
            ExitForm()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmLocateRegionManager.btnExitRegion_Click: System was unable to complete the operation", "ERROR IN frmPrivateEntry.cmdExit_Click")
            End If
        Finally
            ' Cleared even when the refresh threw, so the handler cannot call back into the same
            ' caller twice.
            If PrivateLocate IsNot Nothing Then
                PrivateLocate = Nothing
            End If
        End Try
    End Sub

    Private Sub ExitForm()
        ' Closing ends the dialog (Dispose would leave the caller disabled under Mono).
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves the combo selection untouched.
    ''' </summary>
    Private Sub EmptyFileds()
        txtSubRegion.Text = ""
        txtRegion.Text = ""
    End Sub

    Private Sub PrepInput()
        ' Quotes are stripped because both names are concatenated into SQL string literals; case
        ' is folded to upper so "o'neil " becomes "ONEIL".
        RegionName = txtRegion.Text.Trim.Replace("'", "").ToUpper
        SubRegionName = txtSubRegion.Text.Trim.Replace("'", "").ToUpper
    End Sub

    Private Sub btnNewRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewRegion.Click
        ' The combo keeps its selection, so a later save still uses the selected region's ID when
        ' adding a sub-region.
        EmptyFileds()
    End Sub
End Class
