''' <summary>
''' Adds each message with a timestamp and a fixed brush, then scrolls the list so the newest entry
''' stays in view.
''' </summary>
Public Class NotifyColourListbox
    Implements INotification
    Private classListbox As ColourListbox
    Private classColour As Brush

    Sub New(Listbox As ColourListbox, colour As Brush)
        classListbox = Listbox
        classColour = colour
    End Sub
    Public Sub Notify(Message As String) Implements INotification.Notify
        classListbox.Items.Add(Now & " | " & Message, classColour)
        classListbox.Parent.Refresh()
        ' Do calculations to determine how many
        ' items will fit in the ListBox control.
        Dim itemsThatCanFit As Integer
        ' The "/" operator divides as Double, so Floor drops a partly visible row. With a height
        ' of 130 and an item height of 13, 10 items fit.
        itemsThatCanFit = Math.Floor(classListbox.Height / classListbox.ItemHeight)

        ' Set the ListBox TopIndex property to position the most
        ' recently added item as the last fully visible entry in the 
        ' ListBox or the last item in the ListBox
        classListbox.TopIndex = classListbox.Items.Count - itemsThatCanFit
    End Sub
End Class
