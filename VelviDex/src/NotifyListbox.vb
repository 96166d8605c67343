''' <summary>
''' Same as NotifyColourListbox but uses the list's default colour.
''' </summary>
Public Class NotifyListbox : Implements iNotification
    Private classListbox As ColourListbox

    Public Sub New(ByVal Listbox As ColourListbox)
        classListbox = Listbox
    End Sub

    Public Sub Notify(ByVal Message As String) Implements iNotification.Notify
        classListbox.Items.Add(Now & " | " & Message)
        classListbox.Parent.Refresh()
        ' Do calculations to determine how many
        ' items will fit in the ListBox control.
        Dim itemsThatCanFit As Integer
        ' With a height of 130 and an item height of 13, 10 items fit. With 25 items, TopIndex
        ' becomes 15, which shows items 15 to 24.
        itemsThatCanFit = Math.Floor(classListbox.Height / classListbox.ItemHeight)

        ' Set the ListBox TopIndex property to position the most
        ' recently added item as the last fully visible entry in the 
        ' ListBox or the last item in the ListBox
        classListbox.TopIndex = classListbox.Items.Count - itemsThatCanFit
    End Sub
End Class
