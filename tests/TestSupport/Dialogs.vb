''' <summary>
''' For tests whose code opens a modal form: runs action, and while it waits on a visible form of type
''' T (whose class is named typeName, when given; MsgBox's form is "MessageBoxForm" under Mono), hands
''' that form to handle on the UI thread (handle fills it in and closes it).
''' </summary>
Public Module Dialogs
    Public Sub WhenShown(Of T As Form)(ByVal handle As Action(Of T), ByVal action As Action, Optional ByVal typeName As String = Nothing)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (typeName Is Nothing OrElse x.GetType().Name = typeName))
                                   If f IsNot Nothing Then
                                       timer.Stop()
                                       handle(f)
                                   End If
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Runs the UI's messages until until() holds or seconds have passed.</summary>
    Public Sub Pump(Optional ByVal until As Func(Of Boolean) = Nothing, Optional ByVal seconds As Integer = 10)
        Dim stopAt = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until Now > stopAt OrElse (until IsNot Nothing AndAlso until())
    End Sub

    ''' <summary>Title and text of the MsgBox the action raises (closed at once), or Nothing.</summary>
    Public Function MessageOf(ByVal action As Action) As String
        Dim text As String = Nothing
        WhenShown(Of Form)(Sub(box)
                               text = box.Text & ": " & String.Join(" ", box.Controls.Cast(Of Control).Select(Function(c) c.Text))
                               box.Close()
                           End Sub, action, "MessageBoxForm")
        Return text
    End Function

    ''' <summary>The text of the MsgBox the action raises (Mono's message form keeps it in a field).</summary>
    Public Function MessageText(ByVal action As Action) As String
        Dim text As String = Nothing
        WhenShown(Of Form)(Sub(box)
                               text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                               box.Close()
                           End Sub, action, "MessageBoxForm")
        Return text
    End Function

    ''' <summary>Chooses the entry with that ID in a list of ComboItems, as a user does.</summary>
    Public Sub Pick(ByVal combo As ComboBox, ByVal id As Integer)
        combo.SelectedItem = combo.Items.Cast(Of Torrivex.ComboItem).First(Function(i) CInt(i.ID) = id)
    End Sub
End Module
