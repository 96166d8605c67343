' Dialog that collects report parameter values. Each input control in Group is named after a
' parameter with a Parameter prefix. btnDone reads each control, writes Value and DisplayValue
' into the matching entry of Report.Parameters, and closes the form once every control has been
' read without a failure. The control's type decides how it is read, and Successfull tells the
' caller whether the values were accepted. Report must be set before Done is clicked.
Imports VelviDex
Public Class ParameterForm

    Private classReport As IReport
    ''' <summary>
    ''' Starts False and is reset on Load, so a reused form does not report an earlier success.
    ''' </summary>
    Private classSuccessfull As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Public Property Successfull() As Boolean
        Get
            Return classSuccessfull
        End Get
        Set(ByVal Value As Boolean)
            classSuccessfull = Value
        End Set
    End Property

    Public Property Report() As IReport
        Get
            Return classReport
        End Get
        Set(ByVal Value As IReport)
            classReport = Value
        End Set
    End Property

    ''' <summary>
    ''' Compares exact type names, so subclasses of these controls do not match. Any other control,
    ''' such as a label, falls through to the default 0, which no Case handles, so it is skipped. A
    ''' TextBox maps to PInteger even for string parameters, and btnDone_Click checks the
    ''' parameter's own type instead.
    ''' </summary>
    Private Function GetControltype(ByVal control As Control) As Parameter.TypeofParam

        If control.GetType.ToString = "System.Windows.Forms.DateTimePicker" Then Return Parameter.TypeofParam.PDate
        If control.GetType.ToString = "System.Windows.Forms.TextBox" Then Return Parameter.TypeofParam.PInteger
        If control.GetType.ToString = "System.Windows.Forms.ComboBox" Then Return Parameter.TypeofParam.PString


    End Function

    Private Sub btnDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            ' With no controls in Group, Successfull stays False and the form never closes.
            For Each control As Control In Group.Controls
                Select Case GetControltype(control)
                    Case Parameter.TypeofParam.PDate
                        Dim Calendar As DateTimePicker = DirectCast(control, DateTimePicker)
                        ' The key is the control name without Parameter; for example,
                        ' ParameterStartDate looks up StartDate.
                        Dim p As Parameter = Report.Parameters.Item(control.Name.Replace("Parameter", ""))
                        p.Value = Calendar.Value.ToString("yyyy-MM-dd")
                        p.DisplayValue = p.Value
                        Successfull = True
                    Case Parameter.TypeofParam.PInteger

                        Dim tb As TextBox = DirectCast(control, TextBox)
                        Dim p As Parameter = Report.Parameters.Item(control.Name.Replace("Parameter", ""))

                        ' A text box bound to a non-integer parameter accepts any text, and only
                        ' integer parameters are checked with IsNumeric.
                        If p.type = Parameter.TypeofParam.PInteger Then
                            If IsNumeric(tb.Text) Then
                                p.Value = tb.Text
                                p.DisplayValue = tb.Text
                                Successfull = True
                            Else
                                ' Exit For leaves later controls unread and Successfull False, so
                                ' the dialog stays open on the box that failed.
                                MsgBox("Please Enter a Number")
                                control.Focus()
                                Successfull = False
                                Exit For
                            End If
                        Else
                            Successfull = True
                            p.Value = tb.Text
                            p.DisplayValue = tb.Text
                        End If


                    Case Parameter.TypeofParam.PString
                        Dim cb As ComboBox = DirectCast(control, ComboBox)
                        Dim p As Parameter = Report.Parameters.Item(control.Name.Replace("Parameter", ""))
                        ' With nothing selected, SelectedObject is Nothing and reading ID throws.
                        ' The Catch then sets Successfull to False and the dialog stays open.
                        Dim SelectedObject As ParametersWinForm.cbItem = DirectCast(cb.SelectedItem, ParametersWinForm.cbItem)

                        p.Value = SelectedObject.ID
                        p.DisplayValue = SelectedObject.name
                        Successfull = True
                End Select

            Next
            ' Closed, not hidden (a hidden modal dialog leaves its owner disabled under Mono); Close
            ' does not dispose a dialog, so Successfull and the filled parameters can still be read
            ' afterwards.
            If Successfull Then Me.Close()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnDone_Click: System was unable to complete the operation", "ERROR IN btnDone_Click")
            End If
            Successfull = False
        Finally

        End Try
    End Sub

    Private Sub ParameterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Successfull = False
    End Sub

    Private Sub Group_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Group.Enter

    End Sub
End Class
