' Dialog for confirming or changing a fax number and re-queuing an existing fax with priority. The
' constructor fills the fields and keeps the fax ID. The Fax button checks the number, updates the
' queue entry for that ID and closes. ShowDialog then returns the number in the box, or 0 after
' Cancel or when the text is not numeric.
Imports VelviDex.CodeConstructionTools

Public Class PriorityFax
    Dim classFaxID As Long
    Public Sub New(ByVal RequestNumber As String, ByVal FaxID As Long, ByVal PrimaryID As Long, ByVal FaxNumber As Long, ByVal OriginalFaxNumber As Long)
        Try
            ' This call is required by the designer.
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
            txtRequestNumber.Text = RequestNumber
            txtPrimaryID.Text = PrimaryID
            ' The fax ID is not shown on the form; this field is how btnFax_Click knows which
            ' queue entry to update.
            classFaxID = FaxID
            txtFaxNumber.Text = FaxNumber
            Me.BackColor = ArchivedColour
            Me.Text = "Excavator Fax"
            MaskedTextBox1.Text = OriginalFaxNumber
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityFax.New: System was unable to complete the operation", "ERROR IN PriorityFax.New")
        Finally
        End Try
    End Sub
    Private Sub btnFax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFax.Click
        Try
            ' Text such as "555 1234" fails IsNumeric, so the message shows and the dialog stays
            ' open for correction.
            If Not IsNumeric(txtFaxNumber.Text) Then
                MsgBox("Faxnumber must only contain number:do not include spaces, or dashes in fax number.")
                Exit Sub
            End If
            Dim FaxQueue As New FaxQueue
            FaxQueue.EditFaxforPriority(classFaxID, txtFaxNumber.Text, 1)
            Me.Close()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityFax.btnFax_Click: System was unable to complete the operation", "ERROR IN PriorityFax.btnFax_Click")
        Finally
        End Try
    End Sub
    Dim isClosing As Boolean = False
    Public Overloads Function ShowDialog() As Long
        Try
            MyBase.ShowDialog()
            ' Only Cancel sets isClosing, so after Cancel the result is 0 even if the box holds a
            ' valid number; text "5551234" returns 5551234.
            If IsNumeric(txtFaxNumber.Text) And Not isClosing Then
                Return txtFaxNumber.Text
            Else
                Return 0
            End If

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then ReportError(ex, "PriorityFax.btnFax_Click: System was unable to complete the operation", "ERROR IN PriorityFax.btnFax_Click")
        Finally
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        isClosing = True
        Me.Close()
    End Sub

End Class
