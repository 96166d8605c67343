' Prints one dot-matrix report row per ticket. The caller fills AssignmentTickets with Tickets
' (assignment and primary ID pairs) and shows the form; loading the form runs Print. For each
' ticket, Print queries a join that returns one row per utility and collapses those rows into a
' single row with utility flags and a text list of utility names. It collects these rows in one
' table, binds that table to a Crystal Reports file and prints it through the viewer. Errors are
' reported only in one debug mode, and the connection is closed afterwards in every case.
Imports VelviDex.CodeConstructionTools
Imports MySql.Data.MySqlClient
Public Class DotMatrixPrint
    Public PrimaryID As Long
    ''' <summary>
    ''' Print casts each element to Tickets, so an item of any other type makes the loop throw and
    ''' stops the whole print.
    ''' </summary>
    Public AssignmentTickets As New Collection

    Public Class Tickets
        Public PrimaryID As Long
        Public AssignmentID As Long

        Public Sub New(ByVal AssignmentID As Long, ByVal PrimaryID As Long)
            Me.PrimaryID = PrimaryID
            Me.AssignmentID = AssignmentID
        End Sub
    End Class

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Print()
        ' The connection is never opened here; MySqlDataAdapter.Fill opens a closed connection and
        ' closes it again for each query.
        Dim connection As New MySqlConnection(GetConnectionString(databaseType.u2Data))

        Try
            Dim firstRow As Boolean = True
            Dim DtTemp As New DataTable
            For Each Ticket As Tickets In AssignmentTickets
                Dim Query As String = "SELECT * FROM tbCompletions_Assignments inner join tbCompletions_Primary on tbCompletions_Primary.AssignmentID = tbCompletions_Assignments.AssignmentID inner join tbCompletions_AuxiliaryDetails on tbCompletions_Primary.PrimaryID = tbCompletions_AuxiliaryDetails.PrimaryID inner join tbAdmin_Utilities on tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID inner join tbAdmin_Excavators on tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID inner join tbAdmin_CallType on tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID " & _
                    " where tbCompletions_Assignments.AssignmentID = @AssignmentID and tbCompletions_Primary.PrimaryID=@PrimaryID"

                Dim command As New MySqlCommand(Query, connection)
                command.Parameters.AddWithValue("@AssignmentID", Ticket.AssignmentID)
                command.Parameters.AddWithValue("@PrimaryID", Ticket.PrimaryID)
                Dim adapter As New MySqlDataAdapter(command)
                Dim ds As New DataSet

                adapter.Fill(ds)

                Dim DtSqlData As DataTable
                DtSqlData = ds.Tables(0)

                Dim DtRowData As DataTable
                ' The copy is trimmed to its first row, which serves as the per-ticket template
                ' for the shared assignment fields. If the query returns no rows, Rows(0) below
                ' throws and the catch ends the whole print.
                DtRowData = DtSqlData.Copy()

                While DtRowData.Rows.Count > 1
                    DtRowData.Rows.RemoveAt(DtRowData.Rows.Count - 1)
                End While
                DtRowData.Columns.Add("Gas", Type.GetType("System.SByte"))
                DtRowData.Columns.Add("Hydro", Type.GetType("System.SByte"))
                DtRowData.Columns.Add("Telephone", Type.GetType("System.SByte"))
                DtRowData.Columns.Add("CATV", Type.GetType("System.SByte"))
                DtRowData.Columns.Add("Water", Type.GetType("System.SByte"))
                DtRowData.Columns.Add("Fibre", Type.GetType("System.SByte"))

                DtRowData.Columns.Add("NiagaraWasteManagement", Type.GetType("System.String"))
                DtRowData.Columns.Add("UtilitiesList", Type.GetType("System.String"))

                DtRowData.Rows(0)("Gas") = False
                DtRowData.Rows(0)("Telephone") = False
                DtRowData.Rows(0)("CATV") = False
                DtRowData.Rows(0)("Hydro") = False
                DtRowData.Rows(0)("Water") = False
                DtRowData.Rows(0)("Fibre") = False

                DtRowData.Rows(0)("NiagaraWasteManagement") = String.Empty
                DtRowData.Rows(0)("UtilitiesList") = String.Empty

                ' The first ticket supplies the schema of the combined table: its query columns
                ' plus the eight added ones, with the rows cleared so that ImportRow can match
                ' columns by name.
                If firstRow Then
                    DtTemp = DtRowData.Copy
                    DtTemp.Clear()
                    firstRow = False
                End If

                ' Each joined row is one utility. Types 1 to 6 set a flag, and type 7 sets the
                ' waste-management text. Every name is appended to the list, so types 1 and 5
                ' named A and B give Gas and Water set and "A", newline, "B", newline in the list.
                For Each DtRow As DataRow In DtSqlData.Rows

                    Select Case CInt(DtRow("UtilityType"))
                        Case 1
                            DtRowData.Rows(0)("Gas") = True
                        Case 2
                            DtRowData.Rows(0)("Telephone") = True
                        Case 3
                            DtRowData.Rows(0)("CATV") = True
                        Case 4
                            DtRowData.Rows(0)("Hydro") = True
                        Case 5
                            DtRowData.Rows(0)("Water") = True
                        Case 6
                            DtRowData.Rows(0)("Fibre") = True
                        Case 7
                            DtRowData.Rows(0)("NiagaraWasteManagement") = "Locate Niagara Waste Management"
                    End Select
                    DtRowData.Rows(0)("UtilitiesList") = DtRowData.Rows(0)("UtilitiesList") & DtRow("UtilityName") & vbNewLine

                Next
                DtTemp.ImportRow(DtRowData.Rows(0))


            Next
            If Not IsNothing(DtTemp) Then
                DotMatrixViewer.Visible = True

                Dim reportdocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ' The report file is resolved relative to the executable's folder and must exist
                ' there at run time.
                reportdocument.Load(Application.StartupPath & "\Reports\DotMatrix.rpt")

                reportdocument.SetDataSource(DtTemp)
                DotMatrixViewer.DisplayToolbar = True
                DotMatrixViewer.ReportSource = reportdocument
                DotMatrixViewer.PrintReport()
            End If

        Catch ex As Exception
            ' In other debug modes the exception is silently dropped, so nothing is printed and
            ' the user gets no message.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "Print: System was unable to complete the operation", "ERROR IN Print")
            End If
        Finally
            connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Printing starts as soon as the form loads, so AssignmentTickets must be filled before the
    ''' form is shown.
    ''' </summary>
    Private Sub DotMatrixPrint_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Print()
    End Sub
End Class
