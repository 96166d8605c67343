''' <summary>
''' Shows a modal picker for a ticket and a drawing type, then leaves the choice in public fields
''' for the caller to read. The constructor stores the primary ID and parent form and then calls
''' ShowDialog, so New does not return until the dialog closes, and Load runs inside that call. Load
''' lists the tickets from the joined assignment and primary tables, selects the row whose PrimaryID
''' matches the one passed in, and fills four fixed drawing types with the last one selected. Accept
''' writes the selected ticket ID and drawing-type row index, and Cancel resets both to -1.
''' </summary>
Friend Class DrawingChoice
    Public DrawingChoiceParent As frmCompletions
    Public PrimaryID As Integer
    ''' <summary>
    ''' -1 means no choice was made, and it stays -1 if the window is closed without pressing
    ''' Accept.
    ''' </summary>
    Public SelectedPrimaryID As Integer = -1
    Public SelectedDrawingType As Integer = -1

    Private Sub DrawingChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dtTickets As DataTable = cnn.SelectTable("SELECT AssignmentID, PrimaryID, LocateAddress FROM tbCompletions_Assignments JOIN tbCompletions_Primary USING (AssignmentID) WHERE ExcavatorID <> 0", True, False)
            For Each row As DataRow In dtTickets.Rows
                dgTickets.Rows.Add()
                ' The position of the DataTable row is used as the grid row index, so it lines up
                ' with the row just added only while both grow together.
                dgTickets.Rows.Item(dtTickets.Rows.IndexOf(row)).Cells(0).Value = row("PrimaryID")
                dgTickets.Rows.Item(dtTickets.Rows.IndexOf(row)).Cells(1).Value = row("LocateAddress")
                If dgTickets.Rows.Item(dtTickets.Rows.IndexOf(row)).Cells(0).Value = PrimaryID Then
                    dgTickets.CurrentCell = dgTickets.Rows.Item(dtTickets.Rows.IndexOf(row)).Cells(0)
                    dgTickets.Rows.Item(dtTickets.Rows.IndexOf(row)).Selected = True
                End If
            Next
        Catch
        End Try
        ' The row order here sets the value of SelectedDrawingType: Primary 0, Auxiliary 1, Base
        ' Map 2, Internal 3.
        dgDrawingTypes.Rows.Add(4)
        dgDrawingTypes.Rows.Item(0).Cells(0).Value = "Primary Drawing"
        dgDrawingTypes.Rows.Item(1).Cells(0).Value = "Auxiliary Drawing"
        dgDrawingTypes.Rows.Item(2).Cells(0).Value = "Base Map"
        dgDrawingTypes.Rows.Item(3).Cells(0).Value = "Internal Drawing"

        ' Internal Drawing is the default, so accepting without changing it gives
        ' SelectedDrawingType = 3.
        dgDrawingTypes.CurrentCell = dgDrawingTypes.Rows(3).Cells(0)
        dgDrawingTypes.Rows.Item(3).Selected = True
        Me.Activate()
    End Sub

    Public Sub New(ByVal CompletionsForm As frmCompletions, ByVal NewPrimaryID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        PrimaryID = NewPrimaryID
        DrawingChoiceParent = CompletionsForm
        Me.ShowDialog()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Dim CurSelectedRows As DataGridViewSelectedRowCollection = dgTickets.SelectedRows
        ' With no ticket selected, Accept does nothing and the dialog stays open.
        If CurSelectedRows.Count = 0 Then Exit Sub
        Dim CurSelectedDrawingType As DataGridViewSelectedRowCollection = dgDrawingTypes.SelectedRows
        SelectedPrimaryID = CurSelectedRows(0).Cells(0).Value
        SelectedDrawingType = CurSelectedDrawingType(0).Index
        DrawingChoiceParent.Activate()
        ' Closing ends the modal loop, so the constructor returns to the caller.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SelectedDrawingType = -1
        SelectedPrimaryID = -1
        Me.Close()
    End Sub
End Class
