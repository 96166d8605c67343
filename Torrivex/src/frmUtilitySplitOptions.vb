''' <summary>
''' Dialog for choosing which utilities to split. The caller passes parallel lists of labels and
''' utility IDs, and the form adds one check box per entry. After the user closes it with Split (OK)
''' or Cancel, the caller reads back the checked IDs or names.
''' </summary>
Public Class frmUtilitySplitOptions

    ''' <summary>
    ''' Check boxes in the order they were added, so the checked results keep that order.
    ''' </summary>
    Dim checkBoxes As New List(Of CheckBox) 'set of checkboxes used n the form
    Dim UtilityIDs As New List(Of Integer) 'match the order

    Private Sub frmUtilitySplitOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub


    ''' <summary>
    ''' Labels and IDs are matched by position, so curUtilityIDs needs at least as many entries as
    ''' checkBoxLabels. A later call adds more boxes below the earlier ones.
    ''' </summary>
    Public Sub addUtilityCheckBoxes(ByVal checkBoxLabels As List(Of String), ByVal curUtilityIDs As List(Of Integer))
        UtilityIDs = curUtilityIDs
        For i As Integer = 0 To checkBoxLabels.Count - 1
            Dim curName = checkBoxLabels(i)
            Dim curUtilityID = UtilityIDs(i)


            Dim utilityCheckBox As New CheckBox
            ' The utility ID is kept as text in the check box Name, and getUtilityIDsSelected
            ' turns it back into an Integer.
            utilityCheckBox.Name = curUtilityID
            utilityCheckBox.Text = curName
            utilityCheckedListBox.Controls.Add(utilityCheckBox)
            utilityCheckBox.AutoSize = True
            ' Boxes stack downward, one row per default font height plus 5 pixels. For example,
            ' with a 13-pixel font the third box (count 2) sits at y = 5 + 2 * 18 = 41.
            utilityCheckBox.Location = New System.Drawing.Point(6, 5 + checkBoxes.Count * (Control.DefaultFont.Height + 5))
            utilityCheckBox.TabIndex = checkBoxes.Count
            utilityCheckBox.UseVisualStyleBackColor = True
            checkBoxes.Add(utilityCheckBox)
        Next
    End Sub

    Public Function getUtilityIDsSelected() As List(Of Integer)
        Dim lstCheckList As List(Of Integer) = New List(Of Integer)

        For Each tempCheckBox As CheckBox In checkBoxes
            If tempCheckBox.Checked Then
                ' Name holds the ID text set in addUtilityCheckBoxes and is converted back to
                ' Integer here.
                lstCheckList.Add(tempCheckBox.Name)
            End If
        Next

        Return lstCheckList
    End Function

    Public Function getUtilityNamesSelected() As List(Of String)
        Dim lstCheckList As List(Of String) = New List(Of String)

        For Each tempCheckBox As CheckBox In checkBoxes
            If tempCheckBox.Checked Then
                lstCheckList.Add(tempCheckBox.Text)
            End If
        Next

        Return lstCheckList
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Dispose()
    End Sub

    Private Sub btnSplit_Click(sender As Object, e As EventArgs) Handles btnSplit.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dispose()
    End Sub

End Class
