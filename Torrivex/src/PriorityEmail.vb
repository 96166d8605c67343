Imports VelviDex.CodeConstructionTools

''' <summary>
''' Class to Allow user to filter info before sending.
''' </summary>
''' <remarks></remarks>
Public Class PriorityEmail
    ''' <summary>
    ''' ID of the queued email that btnEmail_Click rewrites.
    ''' </summary>
    Dim classEmailID As Long

    ''' <summary>
    ''' Saves info passed into it and creates the Email interface.
    ''' Necessary to allow user to decide what address is correct before selecting recipient.
    ''' </summary>
    ''' <param name="RequestNumber">the std String RequestNumber</param>
    ''' <param name="EmailID">The EmailID it is changing</param>
    ''' <param name="PrimaryID">Recipient ID (Excavator, OOC contact or THird Party Contact)</param>
    ''' <param name="EmailAddress">The Email address it is sending to</param>
    ''' <param name="EmailType">Type of Email it is addressing.</param>
    ''' <param name="OriginalEmailAddress">Used only for Excavator to check for spelling accidents.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal RequestNumber As String, ByVal EmailID As Long, ByVal PrimaryID As Long, ByVal EmailAddress As String, ByVal EmailType As String, Optional ByVal OriginalEmailAddress As String = "")
        Try
            ' This call is required by the designer.
            InitializeComponent()
            txtRequestNumber.Text = RequestNumber
            txtPrimaryID.Text = PrimaryID
            classEmailID = EmailID
            txtEmailAddress.Text = EmailAddress
            ' Exact, case-sensitive match. Any other value, including empty, is treated as an
            ' excavator email.
            If EmailType = "3rdParty" Then
                Me.Text = "3rd Party Email"
                Me.BackColor = Color.Salmon
            ElseIf EmailType = "OOC" Then
                Me.Text = "OOC Email"
                Me.BackColor = Color.DeepSkyBlue
            Else
                Me.Text = "Excavator Email"
                Me.BackColor = Color.ForestGreen
            End If

            ' Stays blank when the caller omits the original address.
            txtEmailOriginal.Text = OriginalEmailAddress

        Catch ex As Exception
            ' Errors are reported only when GetDebugMode returns 1; otherwise they are swallowed
            ' and the form may be only partly set up.
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityEmail.New: System was unable to complete the operation", "ERROR IN PriorityEmail.New")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fixes Email Address to prepare to send
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        Try
            Dim FQ As New FaxQueue

            ' The address is written as typed. The form closes only if this call does not throw,
            ' so a failed update leaves the dialog open.
            FQ.EditEmailforPriority(classEmailID, txtEmailAddress.Text, 1)
            Me.Close()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityEmail.btnFax_Click: System was unable to complete the operation", "ERROR IN PriorityEmail.btnFax_Click")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form and returns the email address to send to.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overloads Function ShowDialog() As String
        ' Hides the base ShowDialog. The box text is returned whether the user clicked Email,
        ' Cancel or closed the window, so the result cannot tell a send from a cancel. It returns
        ' empty only on error.
        Try
            MyBase.ShowDialog()
            Return txtEmailAddress.Text
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityEmail.showdialog: System was unable to complete the operation", "ERROR IN PriorityEmail.showdialog")
            Return String.Empty
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Nothing is written to the queue, but ShowDialog still returns any edits in the address box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
