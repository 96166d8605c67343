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
End Module
