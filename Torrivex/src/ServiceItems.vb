''' <summary>
''' Modal picker for service items that edits the caller's list in place and returns it. LoadItems
''' fills the list box from frmTimeLogger.ServiceItems: with no picks and no category, it shows
''' every item outside billing category 1; otherwise it shows only the current category and
''' reselects items already in the list. A selection change rewrites the list and reloads.
''' ListenerEnabled stops the reload's own reselections from firing that handler again.
''' </summary>
Public Class ServiceItems
    Public CurrentBillingCategory As Integer = 0
    Dim Items As List(Of ServiceItem)
    Dim ListenerEnabled As Boolean = True
    Public Function ShowDialog(ByVal Items As List(Of ServiceItem)) As List(Of ServiceItem)
        Me.Items = Items
        LoadItems()
        MyBase.ShowDialog()
        Return Items
    End Function
    Private Sub LoadItems()
        Try
            lstServices.Items.Clear()
            If Items.Count = 0 And Me.CurrentBillingCategory = 0 Then
                'First time entry for a new ticket
                For Each Item As ServiceItem In frmTimeLogger.ServiceItems
                    If Item.BillingCategoryID <> 1 Then
                        lstServices.Items.Add(Item)
                    End If
                Next
                Exit Sub
            End If
            If CurrentBillingCategory = 0 Then
                ' The first picked item fixes the category; picking a category-3 item narrows the
                ' next reload to category-3 items only.
                CurrentBillingCategory = Items(0).BillingCategoryID
            End If
            ListenerEnabled = False
            'First time entry for subsequent active changes
            For Each Item As ServiceItem In frmTimeLogger.ServiceItems
                If Item.BillingCategoryID = Me.CurrentBillingCategory Then
                    lstServices.Items.Add(Item)
                    If Items.Contains(Item) Then
                        lstServices.SelectedItems.Add(Item)
                    End If
                End If
            Next
            ListenerEnabled = True
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub lstServices_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstServices.SelectedValueChanged
        Try
            If ListenerEnabled Then
                ' Items is the caller's list, so refilling it here changes what ShowDialog
                ' returns.
                Items.Clear()
                For Each Item As ServiceItem In lstServices.SelectedItems
                    Items.Add(Item)
                Next
                Me.LoadItems()
            End If
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Me.Items.Count = 0 Then
                MsgBox("You must select at least one service")
                Exit Sub
            End If
            Me.Close()
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
End Class
