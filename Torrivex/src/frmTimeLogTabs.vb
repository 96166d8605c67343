' Drives a tabbed screen over MySQL time logs with five kinds of work: category-1 logs whose hours
' are not yet split off, an edit view of one request's logs, payroll adjustments, an invoice grid
' and a worksheet grid. Each grid is filled by a query that joins TimeLogs with service items,
' billing details and users, and for invoices and worksheets also with assignments and excavators.
' The ordered rows are then walked to build grid lines, with summary rows at group boundaries.
' Invoices and worksheets become DataTables, are serialized as XML into tbCompletions_Documents
' and are linked to a PrivateInvoice row through DataFileID. The fields isNew, FileID, InvoiceID
' and WorksheetID carry state from the load handlers to the save handlers, so a save depends on
' which load ran last.
Imports MySql.Data.MySqlClient
Imports VelviDex
Imports VelviDex.CodeConstructionTools

Public Class frmTimeLogTabs
    ''' <summary>
    ''' Cell indexes of dgvInvoice used by the invoice load, amount and export code; cell 0 has no
    ''' member. CalculateAmountWorksheet applies the same indexes to dgvWorksheet, where cell 3
    ''' holds work-performed text and cell 4 holds the hours.
    ''' </summary>
    Private Enum Columns As Integer
        Item = 1
        Resource = 2
        Rate = 3
        Hours = 4
        Amount = 5
    End Enum
    Private HiddenColumns As New List(Of String)(New String() {"TimeLogID"})
    ''' <summary>
    ''' False until an invoice or worksheet load finishes, then True from that point on. Both
    ''' CellValueChanged handlers do nothing while it is False. They clear it while they run, so the
    ''' Amount cell they write does not fire them again.
    ''' </summary>
    Private gridready As Boolean = False
    ''' <summary>
    ''' Chooses between insert and update in both save handlers. The fresh-load buttons set it True
    ''' and btnLoadSaved_Click sets it False.
    ''' </summary>
    Private isNew As Boolean = True
    ''' <summary>
    ''' DocumentID of the saved XML, read from PrivateInvoice.DataFileID by the two XML loaders and
    ''' used by the update branch of each save.
    ''' </summary>
    Private FileID As Long = 0
    ''' <summary>
    ''' PrivateInvoice ID created through CreateInvoiceID during the last LoadRequest that found
    ''' rows; btnSaveInvoice_Click builds the new document's file name from it, and it stays 0 if no
    ''' such load ran.
    ''' </summary>
    Private InvoiceID As Long = 0
    ''' <summary>
    ''' PrivateInvoice ID from the last new worksheet save; the next new save puts it in its
    ''' document file name.
    ''' </summary>
    Private WorksheetID As Long = 0
    ''' <summary>
    ''' Only the unassigned-travel tab reloads when selected; the other tabs are filled through
    ''' their own buttons. Form load also calls this, so the first tab shown gets its data.
    ''' </summary>
    Private Sub RefreshFormData()
        Dim SelectedTabPage As String = tcTimeLogTabs.SelectedTab.Name
        Select Case SelectedTabPage
            Case "tpUnassignedTravel"
                PopulateTravelGrid()
        End Select
    End Sub
    ''' <summary>
    ''' Fills the edit grid with every billing-category-1 log of the request, ordered by user and
    ''' then start time. Hours is the full log length in minutes divided by 60 and rounded to two
    ''' places, so 135 minutes shows 2.25. The request text is escaped and placed into the SQL
    ''' literal. On error the problem is reported and Nothing is returned, and the grid keeps
    ''' whatever was cleared or added before the failure.
    ''' </summary>
    Private Function PopulateEditTravelGrid(ByVal RequestNumber As String) As DataTable
        Try
            Dim sSQL As String = _
       "Select TimeLogs.RequestNumber,TimeLogs.TimeLogID,FirstName,date(StartDate) as StartDate,Time(Startdate) as StartTime,Time(EndDate) as EndTime,round(TIMESTAMPDIFF(MINUTE,StartDate,EndDate)/60,2) as Hours " & _
        "from TimeLogs " & _
        " inner join TimeLog_ServiceItems on TimeLogs.TimeLogID = TimeLog_ServiceItems.TimeLogID" & _
        " inner join tbAdmin_DetailsBilling on TimeLog_ServiceItems.ServiceItemID = tbAdmin_DetailsBilling.PrimaryDetailsFieldID" & _
        " inner join tbLogin_Users on TimeLogs.UserID = tbLogin_Users.UserID" & _
        " where TimeLogs.RequestNumber='" & MySqlHelper.EscapeString(RequestNumber) & "'" & _
        " And BillingCategoryID = 1 " & _
        " order by tbLogin_Users.UserID,TimeLogs.StartDate"

            Dim dt As DataTable = cnn.SelectTable(sSQL, True, False)
            ' Cleared first so that a reload replaces the rows instead of appending to them.
            dgvEditTravel.Rows.Clear()
            Dim thisdouble As Double
            For Each r As DataRow In dt.Rows
                thisdouble = Double.Parse(r.Item("Hours"))
                ' Cell order: 0 TimeLogID, 1 name, 2 date, 3 start, 4 end, 5 hours, 6 request
                ' number. btnEditTravelAssign_Click reads cells 0 and 5.
                dgvEditTravel.Rows.Add(r.Item("TimeLogID"), r.Item("FirstName"), r.Item("StartDate"), r.Item("StartTime"), r.Item("EndTime"), thisdouble, r.Item("RequestNumber"))
            Next
            Return dt
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.PopulateGrid: System was unable to complete the operation", "ERROR IN frmDispatchOverview.PopulateGrid")
            End If
            Return Nothing
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Lists logs with no assignment (AssignmentID 0) in billing category 1 whose hours have not
    ''' all been moved to child logs. The derived table T sums, for each parent, the minutes of the
    ''' logs whose SourceID points at it. HoursLeft is the parent's hours minus that sum, or the
    ''' full hours when the parent has no children.
    ''' </summary>
    Private Function PopulateTravelGrid() As DataTable
        Try
            Dim sSQL As String = _
       "Select TimeLogs.TimeLogID,FirstName,date(StartDate) as StartDate,Time(Startdate) as StartTime,Time(EndDate) as EndTime,round(TIMESTAMPDIFF(MINUTE,StartDate,EndDate)/60,2)-if(HoursAssigned is null,0,HoursAssigned) as HoursLeft " & _
        "from TimeLogs " & _
        "left join (Select SourceID, round(sum(TIMESTAMPDIFF(MINUTE,StartDate,EndDate))/60,2) as HoursAssigned from TimeLogs where SourceID <> 0 group by SourceID) as T on TimeLogs.TimeLogID = T.SourceID" & _
        " inner join TimeLog_ServiceItems on TimeLogs.TimeLogID = TimeLog_ServiceItems.TimeLogID" & _
        " inner join tbAdmin_DetailsBilling on TimeLog_ServiceItems.ServiceItemID = tbAdmin_DetailsBilling.PrimaryDetailsFieldID" & _
        " inner join tbLogin_Users on TimeLogs.UserID = tbLogin_Users.UserID" & _
        " where AssignmentID = 0 And BillingCategoryID = 1 and (round(TIMESTAMPDIFF(MINUTE,StartDate,EndDate)/60,2)-HoursAssigned <> 0 or round(TIMESTAMPDIFF(MINUTE,StartDate,EndDate)/60,2)-HoursAssigned is null)" & _
        " order by tbLogin_Users.UserID,TimeLogs.StartDate"

            ' Example: a log from 08:00 to 11:00 gives 180/60 = 3.00 hours. Children of 60 and 30
            ' minutes sum to 90, and 90/60 = 1.50, so 1.50 hours are left and the row is shown.
            ' Children totalling 180 minutes leave 0, and the where clause drops the row. With no
            ' children HoursAssigned is null, the subtraction in the where clause is null, and the
            ' is-null branch keeps the row.
            Dim dt As DataTable = cnn.SelectTable(sSQL, True, False)
            dgvUnassignedTravel.Rows.Clear()
            Dim thisdouble As Double
            For Each r As DataRow In dt.Rows
                thisdouble = Double.Parse(r.Item("HoursLeft"))
                ' r(0) is TimeLogID, the first selected column. Cell 5 gets the hours left, which
                ' btnTravelAssign_Click passes on as the unassigned hours.
                dgvUnassignedTravel.Rows.Add(r(0), r.Item("FirstName"), r.Item("StartDate"), r.Item("StartTime"), r.Item("EndTime"), thisdouble)
            Next
            Return dt
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmDispatchOverview.PopulateGrid: System was unable to complete the operation", "ERROR IN frmDispatchOverview.PopulateGrid")
            End If
            Return Nothing
        Finally
        End Try
    End Function
    Private Sub btnTravelAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTravelAssign.Click
        ' Does nothing when no row is selected. Cell 0 is the hidden TimeLogID and cell 5 is the
        ' hours left. The grid is reloaded afterwards so fully assigned logs drop out.
        If dgvUnassignedTravel.SelectedRows.Count = 0 Then Exit Sub
        Dim TimeLogID As Long = dgvUnassignedTravel.SelectedRows(0).Cells(0).Value
        Dim UnassignedHours As Double = dgvUnassignedTravel.SelectedRows(0).Cells(5).Value
        ' ShowDialog blocks until the dialog closes, so the reload below sees whatever
        ' frmTravelAssign wrote.
        Dim f As New frmTravelAssign(TimeLogID, UnassignedHours)
        f.ShowDialog()
        PopulateTravelGrid()
    End Sub
    Private Sub tcTimeLogTabs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcTimeLogTabs.SelectedIndexChanged
        RefreshFormData()
    End Sub
    Private Sub frmTimeLogTabs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills cbLocators, whose selected ComboItem supplies the UserID for payroll adjustments.
        PopulateListBoxWithEmployees(cbLocators, "", 0)
        RefreshFormData()
    End Sub
    Private Sub btnLoadTravel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadTravel.Click
        ' The returned table is ignored because the grid is filled inside the call.
        PopulateEditTravelGrid(txtEditTravel.Text)
    End Sub
    Private Sub btnEditTravelAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTravelAssign.Click
        If dgvEditTravel.SelectedRows.Count = 0 Then Exit Sub
        Dim TimeLogID As Long = dgvEditTravel.SelectedRows(0).Cells(0).Value
        ' Unlike the unassigned tab, cell 5 here holds the log's full hours rather than the hours
        ' left, and that value is what frmTravelEditAssign receives.
        Dim UnassignedHours As Double = dgvEditTravel.SelectedRows(0).Cells(5).Value
        Dim f As New frmTravelEditAssign(TimeLogID, UnassignedHours)
        f.ShowDialog()
        ' Reloads with the same request text so the changes made in the dialog appear.
        PopulateEditTravelGrid(txtEditTravel.Text)
    End Sub
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        ' Resets the edit tab only; nothing is written to the database.
        txtEditTravel.Text = String.Empty
        dgvEditTravel.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Records a payroll adjustment as a new TimeLogs row for the selected locator with
    ''' RequestNumber '0'. It also adds a TimeLog_ServiceItems link to item 55 when radioBillable is
    ''' checked and to 56 otherwise. Any exception, such as non-numeric hours or no locator
    ''' selected, is reported and the inputs are kept.
    ''' </summary>
    Private Sub btnPayrollAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPayrollAdjust.Click
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            'NOTE all Service Item name values use if(Item NOT LIKE '%Travel%',1.00,Hours)  this should be set as part of workmanager running down the data
            'Travel 53
            'Wash Under 54
            'Standby to locate 55
            'Non Bill adjustment 56

            Dim adjustmentStart As DateTime = New DateTime(datePayrollAdjustment.Value.Year, datePayrollAdjustment.Value.Month, datePayrollAdjustment.Value.Day, 12, 0, 0)
            ' The adjustment starts at noon of the chosen day and lasts the entered hours. For
            ' example, '2.25' gives 2.25 * 60 = 135 minutes, so the log runs from 12:00 to 14:15.
            ' Visual Basic converts the text for the multiplication, so non-numeric text throws
            ' before anything is written.
            Dim myMinutes As Integer = txtPayrollHours.Text * 60
            Dim adjustmentEnd As DateTime = New DateTime(datePayrollAdjustment.Value.Year, datePayrollAdjustment.Value.Month, datePayrollAdjustment.Value.Day, 12, 0, 0)
            adjustmentEnd = DateAdd(DateInterval.Minute, myMinutes, adjustmentEnd)
            Dim cb As ComboItem
            ' SelectedItem is cast to ComboItem, and its ID becomes the UserID. With nothing
            ' selected, cb is Nothing and reading cb.ID throws.
            cb = cbLocators.SelectedItem
            Dim serviceItemID As Integer
            If radioBillable.Checked = True Then
                serviceItemID = 55
            Else
                serviceItemID = 56
            End If
            ' The dates are inserted as literals formatted by
            ' cnnServerConnection.ConvertDateAndTime. Only Comments goes in as a parameter, with
            ' its apostrophes removed.
            Dim sql As String = "Insert into TimeLogs (StartDate,EndDate,RequestNumber,Comments,UserID) values ('" & cnnServerConnection.ConvertDateAndTime(adjustmentStart) & "','" & cnnServerConnection.ConvertDateAndTime(adjustmentEnd) & "','0',?Comments," & cb.ID & ")"
            Dim command = New MySqlCommand(sql, cnn)
            command.Parameters.AddWithValue("?Comments", txtPayrollComments.Text.Replace("'", ""))
            command.ExecuteNonQuery()

            ' last_insert_id is kept per connection, so on the same cnn it returns the TimeLogID
            ' just inserted.
            Dim command2 As New MySqlCommand("Select last_insert_id()", cnn)
            Dim insertid As Integer = command2.ExecuteScalar

            ' The two inserts do not share a transaction, so if this one fails, the TimeLogs row
            ' above stays without a service item.
            sql = "Insert into TimeLog_ServiceItems (TimeLogID,ServiceItemID) values (" & insertid & "," & serviceItemID & ")"
            Dim command3 = New MySqlCommand(sql, cnn)
            command3.ExecuteNonQuery()

            ' Reached only when both inserts succeed, so a failure leaves the entered values in
            ' place for another try.
            txtPayrollComments.Text = String.Empty
            txtPayrollHours.Text = String.Empty
            MsgBox("Payroll adjustments saved")
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetAssignmentID: System was unable to complete the operation", "ERROR IN GetAssignmentID")
            End If
            Exit Sub
        Finally
            ' Also runs after the Exit Sub in the Catch, so the connection is closed on every path
            ' once it has opened.
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Each click builds a fresh invoice from TextBox3 and marks it new, so the next save inserts a
    ''' document instead of updating one.
    ''' </summary>
    Private Sub btnLoadInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadInvoice.Click
        LoadRequest(TextBox3.Text)
        isNew = True
    End Sub
    ''' <summary>
    ''' Builds the invoice grid for a sub-request from its time logs, joined to assignments,
    ''' customers, users, service items and billing rates and ordered by StartDate. With no rows it
    ''' shows a message and leaves the grid and header boxes as they were. Otherwise the header
    ''' boxes take the first row's subdivision and customer address.
    ''' </summary>
    Private Sub LoadRequest(ByVal SubRequestNumber As String)
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            Dim sSQL As String = "SELECT BillingCategoryID,UtilityBillingCatID,TIMESTAMPDIFF(MINUTE,StartDate,EndDate) as Duration,FirstName,LastName,DisplayText,tbCompletions_Assignments.CustomerID,LocateSubDivision,tbCompletions_Assignments.AssignmentID, SubRequestNumber, ExcavatorName as CustomerName, ExcavatorAddress as Address,ExcavatorCity as City,Province,ExcavatorPostalCode as PostalCode,TimeLogs.*,TimeLog_ServiceItems.*,Rate FROM(tbCompletions_Assignments) inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbAdmin_Excavators on tbCompletions_Assignments.CustomerID = tbAdmin_Excavators.ExcavatorID inner join tbLogin_Users on tbCompletions_Primary.CompletingLocatorId = tbLogin_Users.UserID inner join TimeLogs on tbCompletions_Assignments.AssignmentID = TimeLogs.AssignmentID inner join TimeLog_ServiceItems on TimeLogs.TimeLogID = TimeLog_ServiceItems.TimeLogID inner join tbAdmin_UtilityBillingRates on tbAdmin_UtilityBillingRates.UtilityBillingCatID = TimeLog_ServiceItems.ServiceItemID inner join tbAdmin_PrimaryDetailFields on TimeLog_ServiceItems.ServiceItemID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID inner join tbAdmin_DetailsBilling on tbAdmin_DetailsBilling.PrimaryDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID where SubRequestNumber = ?SubRequestNumber order by StartDate"
            Dim cmd As New MySqlCommand(sSQL, cnn)
            cmd.Parameters.AddWithValue("?SubRequestNumber", SubRequestNumber)
            Dim dtadapter As New MySqlDataAdapter(cmd)
            Dim dt As New DataTable
            dtadapter.Fill(dt)
            If dt.Rows.Count = 0 Then
                MsgBox("No Invoice Data")
                Exit Sub
            End If
            dgvInvoice.Rows.Clear()
            TextBox2.Text = dt.Rows(0).Item("LocateSubDivision")
            TextBox1.Text = dt.Rows(0).Item("CustomerName") & vbCrLf & dt.Rows(0).Item("Address") & vbCrLf & dt.Rows(0).Item("City") & ", " & dt.Rows(0).Item("Province") & vbCrLf & dt.Rows(0).Item("PostalCode")
            ' The invoice number has the form '<year>-<CustomerID>-<new PrivateInvoice ID>';
            ' customer 17 with new ID 342 gives '<year>-17-342'. A PrivateInvoice row is added
            ' here even if the invoice is never saved. If CreateInvoiceID fails, it returns 0 and
            ' the number ends in -0.
            txtInvoiceNumber.Text = Year(Now) & "-" & dt.Rows(0).Item("CustomerID") & "-" & CreateInvoiceID(SubRequestNumber)

            ' CurrentRate holds the rate of the last line row, currentrow the next grid index, and
            ' CurrentBillCatID the category of the open block, which is 0 before the first row.
            Dim CurrentRate As Integer = 0
            Dim currentrow As Integer = 0
            Dim CurrentBillCatID As Integer = 0
            ' The minutes of the category block being listed; its Total line shows them at its rate.
            Dim BlockMinutes As Double = 0
            For Each dr As DataRow In dt.Rows
                ' A change of category closes the previous block with a Total row before the
                ' current row is handled. Example: rows of 90 and 30 minutes in category 1 at rate
                ' 80, then a category 2 row. The Total row shows rate 80, 120/60 = 2 hours and 80
                ' * 120 / 60 = 160.
                If CurrentBillCatID = 0 Then
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                ElseIf CurrentBillCatID <> dr.Item("BillingCategoryID") Then
                    dgvInvoice.Rows.Add(New DataGridViewRow)
                    dgvInvoice.Rows(currentrow).Cells(Columns.Resource).Value = "Total"
                    dgvInvoice.Rows(currentrow).Cells(Columns.Rate).Value = CurrentRate
                    dgvInvoice.Rows(currentrow).Cells(Columns.Hours).Value = BlockMinutes / 60
                    dgvInvoice.Rows(currentrow).Cells(Columns.Amount).Value = (CurrentRate * BlockMinutes) / 60
                    BlockMinutes = 0
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                    currentrow = currentrow + 1
                End If
                ' Rows with zero minutes add no line and no minutes, but they still count for
                ' category changes and for the final subtotal. A line row shows only the name and
                ' DisplayText; its minutes go into the block total.
                If dr.Item("Duration") <> 0 Then
                    dgvInvoice.Rows.Add(New DataGridViewRow)
                    dgvInvoice.Rows(currentrow).Cells(Columns.Item).Value = dr.Item("FirstName") & " " & dr.Item("LastName")
                    dgvInvoice.Rows(currentrow).Cells(Columns.Resource).Value = dr.Item("DisplayText")
                    CurrentRate = dr.Item("Rate")
                    BlockMinutes += dr.Item("Duration")
                    currentrow = currentrow + 1
                End If
                ' The last row, matched by reference, closes the open block under the label
                ' SubTotal. That block gets no separate Total row, because no later row changes
                ' the category.
                If dr.Equals(dt.Rows(dt.Rows.Count - 1)) Then
                    dgvInvoice.Rows.Add(New DataGridViewRow)
                    dgvInvoice.Rows(currentrow).Cells(Columns.Resource).Value = "SubTotal"
                    dgvInvoice.Rows(currentrow).Cells(Columns.Rate).Value = CurrentRate
                    dgvInvoice.Rows(currentrow).Cells(Columns.Hours).Value = BlockMinutes / 60
                    dgvInvoice.Rows(currentrow).Cells(Columns.Amount).Value = (CurrentRate * BlockMinutes) / 60
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                End If
            Next

            ' On the first load gridready is still False, so the cell writes above do not trigger
            ' the handler. On later loads it is already True, so the handler sets Amount to Hours
            ' * Rate as each cell is written, and that matches the value the loop writes itself.
            gridready = True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetList: System was unable to complete the operation", "ERROR IN GetList")
            End If
        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads a saved invoice back. PrivateInvoice.DataFileID gives the document,
    ''' DBFile.RetrieveFile returns its bytes, and the XML is loaded into a DataTable. The schema is
    ''' read first, from the path btnSaveInvoice_Click writes it to, so the table has its name and
    ''' typed columns before ReadXml fills it. FileID is set as a side effect, and the update branch
    ''' of a save uses it.
    ''' </summary>
    Private Function LoadRequestDataXML(ByVal InvoiceID As Long) As DataTable
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            cnn.Open()
            Dim dtFileID As New MySqlDataAdapter("Select DataFileID from PrivateInvoice where ID=" & InvoiceID, cnn)
            FileID = dtFileID.SelectCommand.ExecuteScalar
            ' No PrivateInvoice row makes ExecuteScalar return Nothing, which becomes 0. A row
            ' created by CreateInvoiceID also holds 0 until a document is linked.
            If FileID = 0 Then Return Nothing
            Dim mystore As DBFile = New DBFile
            Dim myfiledata() As Byte = mystore.RetrieveFile("Select File from tbCompletions_Documents where DocumentID=" & FileID)
            Dim myms As New IO.MemoryStream(myfiledata)
            Dim mydt As New DataTable
            mydt.ReadXmlSchema("D:\WelrolorInvoice.xsd")
            mydt.ReadXml(myms)
            Return mydt
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "LoadRequestDataXML: System was unable to complete the operation", "ERROR IN LoadRequestDataXML")
            End If
            Return Nothing
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts a PrivateInvoice row for the sub-request with DataFileID and PDFID set to 0, reads
    ''' the new ID, stores it in the InvoiceID field and returns it. On error, Rollback is called,
    ''' the field keeps its old value and the function returns 0.
    ''' </summary>
    Private Function CreateInvoiceID(ByVal SubRequestNumber As String) As Long
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Dim tnsx As MySqlTransaction = cnn.BeginTransaction()
        Try
            Dim mySQL As String = "Insert into PrivateInvoice (ID,SubRequestNumber,DataFileID,PDFID,DateCreated) values (null,?SubRequestNumber,0,0,null)"
            Dim cmd As New MySqlCommand(mySQL, cnn)
            cmd.Parameters.AddWithValue("?SubRequestNumber", SubRequestNumber)
            Dim da As New MySqlDataAdapter("select * from PrivateInvoice", cnn)
            ' The adapter only carries the two commands here; its select text is replaced before
            ' it runs.
            da.InsertCommand = cmd
            da.InsertCommand.ExecuteNonQuery()
            ' last_insert_id is per connection. Selecting it from PrivateInvoice yields one row
            ' per table row, all with the same value, and ExecuteScalar takes the first.
            mySQL = "Select last_insert_id() from PrivateInvoice"
            da.SelectCommand.CommandText = mySQL
            Dim InsertID As Long = da.SelectCommand.ExecuteScalar
            tnsx.Commit()
            InvoiceID = InsertID
            Return InsertID
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "getInvoiceNumber: System was unable to complete the operation", "ERROR IN getInvoiceNumber")
            End If
            tnsx.Rollback()
        Finally
            cnn.Close()
        End Try
    End Function
    Private Sub btnInsertInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertInvoice.Click
        ' Adds a blank row for a manual line; its Amount fills in once Hours and Rate both hold
        ' numbers.
        dgvInvoice.Rows.Add(New DataGridViewRow)
    End Sub
    ''' <summary>
    ''' Sets Amount to Hours * Rate only when both cells are numeric, so 1.5 hours at 80 gives 120.
    ''' Otherwise Amount is left unchanged. In the code shown it is called only from
    ''' dgvInvoice_CellValueChanged.
    ''' </summary>
    Private Sub CalculateAmount(ByVal Row As Integer)
        Try
            If IsNumeric(dgvInvoice.Rows(Row).Cells(Columns.Hours).Value) And IsNumeric(dgvInvoice.Rows(Row).Cells(Columns.Rate).Value) Then
                dgvInvoice.Rows(Row).Cells(Columns.Amount).Value = dgvInvoice.Rows(Row).Cells(Columns.Hours).Value * dgvInvoice.Rows(Row).Cells(Columns.Rate).Value
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "JobCollection.CalculateTotal(byval: System was unable to complete the operation", "ERROR IN JobCollection.CalculateTotal(byval" & ex.StackTrace)
            End If
        Finally
        End Try
    End Sub
    Private Sub dgvInvoice_CellValueChanged(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInvoice.CellValueChanged
        If gridready = True Then
            gridready = False
            ' The Amount written by CalculateAmount raises CellValueChanged again, but the cleared
            ' flag makes that nested call return at once.
            CalculateAmount(e.RowIndex)
            gridready = True
        End If
    End Sub
    ''' <summary>
    ''' Turns each invoice grid row into a row of a table named PrivateInvoice, repeating the
    ''' bill-to, project, message, PO and invoice number boxes on every row. This column set is what
    ''' btnSaveInvoice_Click writes out as the schema file.
    ''' </summary>
    Private Function LoadDataTable() As DataTable
        Dim dt As New DataTable("PrivateInvoice")
        dt.Columns.Add("Item")
        dt.Columns.Add("Resource")
        dt.Columns.Add("Rate", GetType(Integer))
        dt.Columns.Add("Hours", GetType(Double))
        dt.Columns.Add("Amount", GetType(Double))
        dt.Columns.Add("BillTo")
        dt.Columns.Add("Project")
        dt.Columns.Add("Message")
        dt.Columns.Add("PONumber")
        dt.Columns.Add("InvoiceNumber")
        Dim i2 As Integer = 0
        Dim iRow As Integer
        Dim drNew As DataRow

        ' Starts at 0, so the Total and SubTotal lines are exported along with the item lines.
        For iRow = i2 To dgvInvoice.Rows.Count - 1
            drNew = dt.NewRow
            drNew("Item") = dgvInvoice.Rows(iRow).Cells(Columns.Item).Value
            drNew("Resource") = dgvInvoice.Rows(iRow).Cells(Columns.Resource).Value
            drNew("BillTo") = TextBox1.Text
            drNew("Project") = TextBox2.Text
            drNew("Message") = TextBox4.Text
            drNew("PONumber") = txtPONumber.Text
            drNew("InvoiceNumber") = txtInvoiceNumber.Text
            ' Rate, Hours and Amount are typed columns, so only numeric cells are copied and the
            ' rest stay DBNull.
            If IsNumeric(dgvInvoice.Rows(iRow).Cells(Columns.Rate).Value) Then drNew("Rate") = dgvInvoice.Rows(iRow).Cells(Columns.Rate).Value
            If IsNumeric(dgvInvoice.Rows(iRow).Cells(Columns.Hours).Value) Then drNew("Hours") = dgvInvoice.Rows(iRow).Cells(Columns.Hours).Value
            If IsNumeric(dgvInvoice.Rows(iRow).Cells(Columns.Amount).Value) Then drNew("Amount") = dgvInvoice.Rows(iRow).Cells(Columns.Amount).Value
            dt.Rows.Add(drNew)
        Next
        Return dt
    End Function
    Private Sub btnViewInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewInvoice.Click
        ' The invoice reaches frmInvoice as a table. The assignment is looked up from TextBox3 and
        ' matched as either a sub-request or a request number.
        Dim myresults As DataTable = LoadDataTable()
        Dim f As New frmInvoice
        f.Results = myresults
        f.AssignmentID = GetAssignmentID(TextBox3.Text)
        f.ShowDialog()
    End Sub
    ''' <summary>
    ''' Links a saved invoice document to its PrivateInvoice row by writing the document's ID into
    ''' DataFileID; GetInvoiceID and the KeyUp check require that value to be non-zero. It must run
    ''' after the document insert, because the subquery finds the new row by its file name.
    ''' </summary>
    Private Sub UpdateXMLDocumentID(ByVal InvoiceID As Long)
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            ' The document is found by a file name containing "<ID>.xml", so the name built in
            ' btnSaveInvoice_Click must keep that form.
            Dim cmd As New MySqlCommand("update PrivateInvoice set DataFileID=(select DocumentID from tbCompletions_Documents where FileName like '%" & InvoiceID & ".xml%') where ID=" & InvoiceID, cnn)
            ' The adapter only holds the command; the update is run directly.
            Dim da As New MySqlDataAdapter("select * from PrivateInvoice", cnn)
            da.UpdateCommand = cmd
            da.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "UpdateXMLDocumentID: System was unable to complete the operation", "ERROR IN UpdateXMLDocumentID")
            End If
        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Exports the invoice grid, writes the table's schema for LoadRequestDataXML, serializes the
    ''' table to bytes and stores them. A new invoice inserts a document named
    ''' '&lt;InvoiceID&gt;.xml' and then links it. When isNew is False, the bytes of document FileID
    ''' are replaced instead. A copy of the XML is also written to disk.
    ''' </summary>
    Private Sub btnSaveInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveInvoice.Click
        Dim dt As DataTable = LoadDataTable()
        dt.WriteXmlSchema("D:\WelrolorInvoice.xsd")
        Dim newstream As New IO.MemoryStream
        dt.WriteXml(newstream)
        Dim myfile() As Byte = newstream.ToArray
        Dim mystore As DBFile = New DBFile
        If isNew = True Then
            ' The statement, with its ?ID and ?File placeholders, is handed to DBFile.StoreFile
            ' together with the bytes. InvoiceID is the ID from the last LoadRequest that found
            ' rows, or 0 if none did.
            Dim mySQL As String = "Insert into tbCompletions_Documents (DocumentID,AssignmentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded,`File`) Values(?ID,0,NULL,'XML Invoice','" & InvoiceID & ".xml',4,NULL,false,?File)"
            mystore.StoreFile(myfile, mySQL, "tbCompletions_Documents")

            UpdateXMLDocumentID(InvoiceID)
        Else
            Dim mySQL As String = "update tbCompletions_Documents set File=?File where DocumentID = " & FileID
            mystore.StoreFile(myfile, mySQL, "tbCompletions_Documents")
        End If
        dt.WriteXml("D:\InvoiceData.xml")
    End Sub
    Private Sub btnLoadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadData.Click
        ' Cleared first because the worksheet load appends to the list.
        ListBox1.Items.Clear()
        LoadRequestWorksheet()
        ' Set after the load so the next save inserts a new document.
        isNew = True
    End Sub
    ''' <summary>
    ''' Goes from request to sub-request to the newest PrivateInvoice ID that has a saved document (the
    ''' invoice tab's rows have none). A missing sub-request is searched as an empty string. No match returns 0.
    ''' </summary>
    Private Function GetInvoiceID(ByVal RequestNumber As String) As Long
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            cnn.Open()
            Dim MySQL1 As String = "select SubRequestNumber from tbCompletions_Assignments where RequestNumber=?RequestNumber"
            Dim cmd As New MySqlCommand(MySQL1, cnn)
            cmd.Parameters.AddWithValue("?RequestNumber", RequestNumber)
            Dim dbReturnValue As String = cmd.ExecuteScalar
            Dim dtFileID As New MySqlDataAdapter("Select ID from PrivateInvoice where SubRequestNumber=?SubRequestNumber and DataFileID <> 0 order by ID desc", cnn)
            dtFileID.SelectCommand.Parameters.AddWithValue("?SubRequestNumber", If(dbReturnValue, String.Empty))
            Dim result As Long = dtFileID.SelectCommand.ExecuteScalar
            If result <= 0 Then Return 0
            Return result
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetInvoiceID: System was unable to complete the operation", "ERROR IN GetInvoiceID")
            End If
            Return 0
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Builds the worksheet grid from the time logs of the request in txtRequestNumber, or of every
    ''' request that shares its sub-request. One grid row is written for each run of rows with the
    ''' same billing category, first name and StartDate, following the query order of day, user and
    ''' hour. The request numbers found go to ListBox1, and the smallest is moved to txtWAP.
    ''' </summary>
    Private Sub LoadRequestWorksheet()
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            Dim MySQL1 As String = "select SubRequestNumber from tbCompletions_Assignments where RequestNumber=?RequestNumber"
            Dim cmd As New MySqlCommand(MySQL1, cnn)
            cmd.Parameters.AddWithValue("?RequestNumber", txtRequestNumber.Text)
            Dim dbReturnValue As String = cmd.ExecuteScalar
            Dim stringstatus As String = String.Empty
            ' In Visual Basic, Nothing equals String.Empty, so a missing assignment and an empty
            ' sub-request both use the request-number filter. Integer.Parse throws on non-numeric
            ' text, and the Catch reports it. A non-empty sub-request selects all of its requests
            ' instead.
            If dbReturnValue = String.Empty Then
                stringstatus = "tbCompletions_Assignments.RequestNumber = " & Integer.Parse(txtRequestNumber.Text)
            Else
                stringstatus = "SubRequestNumber = ?SubRequestNumber"
            End If

            Dim sSQL As String = "SELECT BillingCategoryID,tbCompletions_Assignments.RequestNumber,TIMESTAMPDIFF(MINUTE,StartDate,EndDate) as Duration,FirstName,LocateSubRegionName,LastName,DisplayText,tbCompletions_Assignments.CustomerID,LocateSubDivision,LocateAddress,tbCompletions_Assignments.AssignmentID, SubRequestNumber, ExcavatorName as CustomerName,CallerName, ExcavatorAddress as Address,ExcavatorCity as City,Province,ExcavatorPostalCode as PostalCode,TimeLogs.*,TimeLog_ServiceItems.* FROM(tbCompletions_Assignments) inner join tbCompletions_Primary on tbCompletions_Assignments.AssignmentID = tbCompletions_Primary.AssignmentID inner join tbAdmin_Excavators on tbCompletions_Assignments.CustomerID = tbAdmin_Excavators.ExcavatorID inner join TimeLogs on tbCompletions_Primary.PrimaryID = TimeLogs.PrimaryID inner join tbLogin_Users on TimeLogs.UserID = tbLogin_Users.UserID inner join TimeLog_ServiceItems on TimeLogs.TimeLogID = TimeLog_ServiceItems.TimeLogID inner join tbAdmin_PrimaryDetailFields on TimeLog_ServiceItems.ServiceItemID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID inner join tbAdmin_DetailsBilling on tbAdmin_DetailsBilling.PrimaryDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID where " & stringstatus & " order by day(StartDate), tbLogin_Users.UserID, hour(StartDate)"
            Dim cmd2 As New MySqlCommand(sSQL, cnn)
            ' The parameter is added only when the filter text contains it.
            If dbReturnValue <> String.Empty Then cmd2.Parameters.AddWithValue("?SubRequestNumber", dbReturnValue)
            Dim dtadapter As New MySqlDataAdapter(cmd2)

            Dim dt As New DataTable
            dtadapter.Fill(dt)
            If dt.Rows.Count = 0 Then
                MsgBox("No Invoice Data")
                Exit Sub
            End If
            Dim RequestNumberList As New Collection
            dgvWorksheet.Rows.Clear()
            txtSubDivision.Text = dt.Rows(0).Item("LocateSubDivision")
            txtLocateAddress.Text = dt.Rows(0).Item("LocateAddress") & ", " & dt.Rows(0).Item("LocateSubRegionName")
            txtCustomerInfo.Text = dt.Rows(0).Item("CallerName") & vbCrLf & dt.Rows(0).Item("CustomerName") & vbCrLf & dt.Rows(0).Item("Address") & vbCrLf & dt.Rows(0).Item("City") & ", " & dt.Rows(0).Item("Province") & vbCrLf & dt.Rows(0).Item("PostalCode")
            Dim CurrentBillCatID As Integer = 0
            Dim CurrentRate As Integer = 0
            Dim currentrow As Integer = 0
            Dim CurrentOpTech As String = String.Empty
            Dim workperformed As String = String.Empty
            Dim currentsd As Date
            Dim rowdate As Date
            Dim totalhours As Double = 0
            Dim rowtotal As Double = 0
            Dim currentUnrestricted As String = String.Empty
            For Each dr As DataRow In dt.Rows
                ' Collection.Contains checks the key, so a request number repeated across rows is
                ' added only once.
                If RequestNumberList.Contains(dr.Item("RequestNumber")) = False Then RequestNumberList.Add(dr.Item("RequestNumber"), dr.Item("RequestNumber"), , )
                If CurrentBillCatID = 0 Then
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                    CurrentOpTech = dr.Item("FirstName")
                    currentsd = dr.Item("StartDate")
                ElseIf CurrentBillCatID <> dr.Item("BillingCategoryID") Or CurrentOpTech <> dr.Item("FirstName") Or currentsd <> dr.Item("StartDate") Then
                    dgvWorksheet.Rows.Add(New DataGridViewRow)
                    dgvWorksheet.Rows(currentrow).Cells(4).Value = rowtotal
                    ' If the closing group had no row with minutes, workperformed is empty and
                    ' Substring throws. The Catch then stops the load, keeping the rows already
                    ' written.
                    dgvWorksheet.Rows(currentrow).Cells(3).Value = workperformed.Substring(0, workperformed.Length - 2)
                    dgvWorksheet.Rows(currentrow).Cells(2).Value = currentUnrestricted
                    dgvWorksheet.Rows(currentrow).Cells(1).Value = rowdate.ToString("dd-MMM-yyyy")

                    currentUnrestricted = String.Empty
                    workperformed = String.Empty
                    totalhours = totalhours + rowtotal
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                    CurrentOpTech = dr.Item("FirstName")
                    currentsd = dr.Item("StartDate")
                    currentrow = currentrow + 1
                End If
                ' A row with minutes overwrites the person, hours and date and appends its
                ' DisplayText, so the hours come from that row alone. Example: one group with 'A'
                ' at 60 minutes and then 'B' at 90 minutes gives 'A, B' and 90/60 = 1.5 hours.
                If dr.Item("Duration") <> 0 Then
                    currentUnrestricted = dr.Item("FirstName") & " " & dr.Item("LastName")
                    workperformed = workperformed & dr.Item("DisplayText") & ", "
                    rowtotal = dr.Item("Duration") / 60
                    rowdate = dr.Item("StartDate")
                End If
                ' The last row, matched by reference, writes the open group the same way.
                If dr.Equals(dt.Rows(dt.Rows.Count - 1)) Then
                    totalhours = totalhours + rowtotal
                    dgvWorksheet.Rows.Add(New DataGridViewRow)
                    dgvWorksheet.Rows(currentrow).Cells(4).Value = rowtotal
                    dgvWorksheet.Rows(currentrow).Cells(3).Value = workperformed.Substring(0, workperformed.Length - 2)
                    dgvWorksheet.Rows(currentrow).Cells(2).Value = currentUnrestricted
                    dgvWorksheet.Rows(currentrow).Cells(1).Value = rowdate.ToString("dd-MMM-yyyy")
                    CurrentBillCatID = dr.Item("BillingCategoryID")
                    CurrentOpTech = dr.Item("FirstName")
                    currentsd = dr.Item("StartDate")
                End If
            Next
            ' Each request number below the current value replaces it, so '105' followed by '98'
            ' leaves '98'. That smallest number becomes txtWAP and is removed from the collection
            ' and from ListBox1, leaving the others listed. LoadDataTableWorksheet saves txtWAP as
            ' RequestNumber and the list as OtherNumbers.
            Dim tempstring As String = "2000000000"
            For Each item As String In RequestNumberList
                ListBox1.Items.Add(item)
                If CInt(item) < tempstring Then tempstring = item
            Next
            RequestNumberList.Remove(tempstring)
            ListBox1.Items.Remove(tempstring)
            txtWAP.Text = tempstring

            ' Turns on amount recalculation for both grids once the worksheet is filled.
            gridready = True

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetList: System was unable to complete the operation", "ERROR IN GetList")
            End If
        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Refills the worksheet from a saved XML document. The header boxes take the first row's
    ''' values, and each row fills the date, person, work and hours cells. It returns False when no
    ''' document is linked, when the document has no rows, or on any error, because the function
    ''' then ends without a Return.
    ''' </summary>
    Private Function LoadRequestWorksheet(ByVal InvoiceID As Long) As Boolean
        Try
            Dim mydt As DataTable = LoadRequestDataXMLWorksheet(InvoiceID)
            If IsNothing(mydt) = True Then Return False
            dgvWorksheet.Rows.Clear()
            ' ReadXml leaves missing elements as DBNull, so each value is checked before it is
            ' assigned.
            If IsDBNull(mydt.Rows(0).Item("Project")) = False Then txtSubDivision.Text = mydt.Rows(0).Item("Project")
            If IsDBNull(mydt.Rows(0).Item("LocateAddress")) = False Then txtLocateAddress.Text = mydt.Rows(0).Item("LocateAddress")
            If IsDBNull(mydt.Rows(0).Item("BillTo")) = False Then txtCustomerInfo.Text = mydt.Rows(0).Item("BillTo")
            If IsDBNull(mydt.Rows(0).Item("Message")) = False Then txtMessage.Text = mydt.Rows(0).Item("Message")
            Dim i2 As Integer = 0
            For Each dr As DataRow In mydt.Rows
                dgvWorksheet.Rows.Add(New DataGridViewRow)
                If IsDBNull(dr.Item("Item")) = False Then dgvWorksheet.Rows(i2).Cells(3).Value = dr.Item("Item")
                If IsDBNull(dr.Item("Resource")) = False Then dgvWorksheet.Rows(i2).Cells(2).Value = dr.Item("Resource")
                If IsDBNull(dr.Item("DatePerformed")) = False Then dgvWorksheet.Rows(i2).Cells(1).Value = dr.Item("DatePerformed")
                If IsDBNull(dr.Item("Hours")) = False Then dgvWorksheet.Rows(i2).Cells(4).Value = dr.Item("Hours")
                i2 = i2 + 1
            Next
            gridready = True
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "LoadRequest: System was unable to complete the operation", "ERROR IN LoadRequest")
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as LoadRequestDataXML, but the schema comes from the Reports folder under the
    ''' startup path. That schema has to define the columns LoadRequestWorksheet reads, such as
    ''' DatePerformed, or reading them throws. FileID is set here for the update branch of
    ''' btnSave_Click.
    ''' </summary>
    Private Function LoadRequestDataXMLWorksheet(ByVal InvoiceID As Long) As DataTable
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        Try
            cnn.Open()
            Dim dtFileID As New MySqlDataAdapter("Select DataFileID from PrivateInvoice where ID=" & InvoiceID, cnn)
            FileID = dtFileID.SelectCommand.ExecuteScalar
            If FileID = 0 Then Return Nothing
            Dim mystore As DBFile = New DBFile
            Dim myfiledata() As Byte = mystore.RetrieveFile("Select File from tbCompletions_Documents where DocumentID=" & FileID)
            Dim myms As New IO.MemoryStream(myfiledata)
            Dim mydt As New DataTable
            mydt.ReadXmlSchema(Application.StartupPath & "\Reports\WelrolorInvoice.xsd")
            mydt.ReadXml(myms)
            Return mydt
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "LoadRequestDataXMLWorksheet: System was unable to complete the operation", "ERROR IN LoadRequestDataXMLWorksheet")
            End If
            Return Nothing
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Resolves the request's sub-request, inserts a PrivateInvoice row for it with DataFileID 0
    ''' and returns the new ID. A request with no assignment row is stored with an empty
    ''' sub-request. On error, Rollback is called and the function returns 0.
    ''' </summary>
    Private Function CreateInvoiceIDWorksheet(ByVal RequestNumber As String) As Long
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Dim tnsx As MySqlTransaction = cnn.BeginTransaction()
        Try
            Dim MySQL1 As String = "select SubRequestNumber from tbCompletions_Assignments where RequestNumber=?RequestNumber"
            Dim cmd As New MySqlCommand(MySQL1, cnn)
            cmd.Parameters.AddWithValue("?RequestNumber", RequestNumber)
            Dim SubRequestNumber As String = cmd.ExecuteScalar
            Dim mySQL As String = "Insert into PrivateInvoice (ID,SubRequestNumber,DataFileID,PDFID,DateCreated) values (null,?SubRequestNumber,0,0,null)"
            Dim cmd2 As New MySqlCommand(mySQL, cnn)
            cmd2.Parameters.AddWithValue("?SubRequestNumber", If(SubRequestNumber, String.Empty))
            Dim da As New MySqlDataAdapter("select * from PrivateInvoice", cnn)
            da.InsertCommand = cmd2
            da.InsertCommand.ExecuteNonQuery()
            mySQL = "Select last_insert_id()"
            da.SelectCommand.CommandText = mySQL
            ' last_insert_id is per connection, so this is the ID of the row just inserted.
            Dim InsertID As Long = da.SelectCommand.ExecuteScalar
            tnsx.Commit()
            Return InsertID
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "getInvoiceNumber: System was unable to complete the operation", "ERROR IN getInvoiceNumber")
            End If
            tnsx.Rollback()
        Finally
            cnn.Close()
        End Try
    End Function
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' Adds a blank row for a manual worksheet line.
        dgvWorksheet.Rows.Add(New DataGridViewRow)
    End Sub
    ''' <summary>
    ''' Uses the invoice indexes on dgvWorksheet: Hours is cell 4 and Rate is cell 3, which the
    ''' worksheet fills with work-performed text. A product is therefore written to cell 5 only when
    ''' cell 3 holds a number. Errors are reported.
    ''' </summary>
    Private Sub CalculateAmountWorksheet(ByVal Row As Integer)
        Try
            If IsNumeric(dgvWorksheet.Rows(Row).Cells(Columns.Hours).Value) And IsNumeric(dgvWorksheet.Rows(Row).Cells(Columns.Rate).Value) Then
                dgvWorksheet.Rows(Row).Cells(Columns.Amount).Value = dgvWorksheet.Rows(Row).Cells(Columns.Hours).Value * dgvWorksheet.Rows(Row).Cells(Columns.Rate).Value
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "JobCollection.CalculateTotal(byval: System was unable to complete the operation", "ERROR IN JobCollection.CalculateTotal(byval" & ex.StackTrace)
            End If
        Finally
        End Try
    End Sub
    Private Sub dgvWorksheet_CellValueChanged(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWorksheet.CellValueChanged
        If gridready = True Then
            gridready = False
            ' The flag is cleared around the call so the Amount write does not fire this handler
            ' again.
            CalculateAmountWorksheet(e.RowIndex)
            gridready = True
        End If
    End Sub
    ''' <summary>
    ''' Exports each worksheet row with the header boxes repeated, txtWAP as RequestNumber and
    ''' ListBox1's items joined by commas as OtherNumbers; items '98' and '112' give '98,112'. Hours
    ''' is copied only when the cell is numeric.
    ''' </summary>
    Private Function LoadDataTableWorksheet() As DataTable
        Dim dt As New DataTable("PrivateInvoice")
        dt.Columns.Add("Item")
        dt.Columns.Add("Resource")
        dt.Columns.Add("DatePerformed")
        dt.Columns.Add("Hours", GetType(Double))
        dt.Columns.Add("Amount", GetType(Double))
        dt.Columns.Add("BillTo")
        dt.Columns.Add("Project")
        dt.Columns.Add("Message")
        dt.Columns.Add("PONumber")
        dt.Columns.Add("InvoiceNumber")
        dt.Columns.Add("LocateAddress")
        dt.Columns.Add("RequestNumber")
        dt.Columns.Add("OtherNumbers")
        Dim i2 As Integer = 0
        Dim iRow As Integer
        Dim drNew As DataRow
        Dim othernumbers As String
        For iRow = i2 To dgvWorksheet.Rows.Count - 1
            drNew = dt.NewRow
            drNew("Item") = dgvWorksheet.Rows(iRow).Cells(3).Value
            drNew("Resource") = dgvWorksheet.Rows(iRow).Cells(2).Value
            drNew("BillTo") = txtCustomerInfo.Text
            drNew("Project") = txtSubDivision.Text
            drNew("Message") = txtMessage.Text
            drNew("DatePerformed") = dgvWorksheet.Rows(iRow).Cells(1).Value
            drNew("LocateAddress") = txtLocateAddress.Text
            drNew("RequestNumber") = txtWAP.Text
            othernumbers = String.Empty
            ' An empty list leaves OtherNumbers as DBNull and skips the Substring, which would
            ' fail on an empty string.
            If ListBox1.Items.Count > 0 Then
                Dim currentitem As String
                For Each item In ListBox1.Items
                    currentitem = item
                    othernumbers = othernumbers & currentitem & ","
                Next
                drNew("OtherNumbers") = othernumbers.Substring(0, othernumbers.Length - 1)
            End If

            If IsNumeric(dgvWorksheet.Rows(iRow).Cells(4).Value) Then drNew("Hours") = dgvWorksheet.Rows(iRow).Cells(4).Value
            dt.Rows.Add(drNew)
        Next
        Return dt
    End Function
    Private Sub btnFinalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinalize.Click
        Dim myresults As DataTable = LoadDataTableWorksheet()
        Dim f As New frmWorksheetView
        f.Results = myresults
        ' The assignment is looked up from the request number, which GetAssignmentID matches
        ' against RequestNumber as well as SubRequestNumber.
        f.AssignmentID = GetAssignmentID(txtRequestNumber.Text)
        f.ShowDialog()
    End Sub
    ''' <summary>
    ''' Links by an explicit document ID, so unlike the one-argument version it needs no file-name
    ''' search.
    ''' </summary>
    Private Sub UpdateXMLDocumentID(ByVal InvoiceID As Long, ByVal DocID As Long)
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            Dim cmd As New MySqlCommand("update PrivateInvoice set DataFileID=" & DocID & " where ID=" & InvoiceID, cnn)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "UpdateXMLDocumentID: System was unable to complete the operation", "ERROR IN UpdateXMLDocumentID")
            End If
        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A new save inserts an empty document row, reads its ID on the same connection, stores the
    ''' bytes into it through DBFile, then creates the PrivateInvoice row and links the two. The
    ''' link comes last, so GetInvoiceID and the KeyUp check see the worksheet only once every step
    ''' has succeeded. isNew stays True afterwards, so a second save adds another document and
    ''' PrivateInvoice row, and GetInvoiceID picks the highest ID.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim dt As DataTable = LoadDataTableWorksheet()
            Dim newstream As New IO.MemoryStream
            dt.WriteXml(newstream)
            Dim myfile() As Byte = newstream.ToArray
            Dim mystore As DBFile = New DBFile
            If isNew = True Then
                Dim mystatus As Boolean
                Dim docID As Long
                Dim updatecommand As MySqlCommand
                Dim getDocID As MySqlCommand
                Dim cnn As MySqlConnection
                cnn = New MySqlConnection(GetConnectionString(ConnectionType.Server))
                cnn.Open()
                ' DocumentID 0 makes MySQL assign the next auto-increment value, unless the
                ' server's SQL mode includes NO_AUTO_VALUE_ON_ZERO. The link below uses docID
                ' directly, so this file name is never used to find the document.
                Dim mySQL As String = "Insert into tbCompletions_Documents (DocumentID,CreationDate,Description,FileName,DocumentTypeID,RequestNumber,bFieldAdded) Values(0,NULL,'XML Worksheet','" & WorksheetID & ".xml',4,NULL,false)"
                updatecommand = New MySqlCommand(mySQL, cnn)
                updatecommand.ExecuteNonQuery()

                getDocID = New MySqlCommand("Select last_insert_id()", cnn)
                ' last_insert_id on the same open connection returns the DocumentID just created;
                ' the connection is closed once the ID is read.
                docID = getDocID.ExecuteScalar
                cnn.Close()

                mySQL = "update tbCompletions_Documents set File=?File where DocumentID = " & docID
                mystatus = mystore.StoreFile(myfile, mySQL, "tbCompletions_Documents")
                ' If creating the PrivateInvoice row fails, 0 comes back and is passed to the link
                ' update.
                WorksheetID = CreateInvoiceIDWorksheet(txtRequestNumber.Text)

                UpdateXMLDocumentID(WorksheetID, docID)
            Else
                ' For a reopened worksheet, FileID comes from LoadRequestDataXMLWorksheet, so the
                ' bytes of the loaded document are replaced.
                Dim mySQL As String = "update tbCompletions_Documents set File=?File where DocumentID = " & FileID
                mystore.StoreFile(myfile, mySQL, "tbCompletions_Documents")
            End If
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "btnSave_Click: System was unable to complete the operation", "ERROR IN btnSave_Click")
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the newest linked worksheet for the request and then lists the request numbers that
    ''' share its sub-request. isNew becomes False only after a successful load, so the next save
    ''' overwrites document FileID.
    ''' </summary>
    Private Sub btnLoadSaved_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadSaved.Click
        ListBox1.Items.Clear()
        Dim InvoiceID As Long = GetInvoiceID(txtRequestNumber.Text)
        If InvoiceID = 0 Then
            MsgBox("No previously saved worksheet available")
            Exit Sub
        End If
        If LoadRequestWorksheet(InvoiceID) = False Then
            MsgBox("Error loading previously saved worksheet")
            Exit Sub
        End If
        GetRequestNumbers()
        isNew = False
    End Sub
    ''' <summary>
    ''' Fills ListBox1 with each distinct request number of the sub-request and puts the smallest
    ''' into txtWAP. Unlike LoadRequestWorksheet, the smallest also stays in the list, so
    ''' OtherNumbers includes it on the next save. A request with no sub-request searches for an
    ''' empty string.
    ''' </summary>
    Private Sub GetRequestNumbers()
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            Dim MySQL1 As String = "select SubRequestNumber from tbCompletions_Assignments where RequestNumber=?RequestNumber"
            Dim cmd2 As New MySqlCommand(MySQL1, cnn)
            cmd2.Parameters.AddWithValue("?RequestNumber", txtRequestNumber.Text)
            Dim dbReturnValue2 As String = cmd2.ExecuteScalar
            Dim cmd As New MySqlCommand("select Distinct RequestNumber from tbCompletions_Assignments where SubRequestNumber=?SubRequestNumber", cnn)
            cmd.Parameters.AddWithValue("?SubRequestNumber", If(dbReturnValue2, String.Empty))
            Dim dtAdapter As New MySqlDataAdapter(cmd)
            Dim dt As New DataTable
            dtAdapter.Fill(dt)
            Dim tempstring As String = "2000000000"
            For Each dr As DataRow In dt.Rows
                If CInt(dr.Item("RequestNumber")) < tempstring Then tempstring = dr.Item("RequestNumber")
                ListBox1.Items.Add(dr.Item("RequestNumber"))
            Next
            txtWAP.Text = tempstring
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetAssignmentID: System was unable to complete the operation", "ERROR IN GetAssignmentID")
            End If
            Exit Sub
        Finally
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs a query on every key once the text exceeds two characters. The button is enabled only
    ''' when a PrivateInvoice with a saved document exists for the sub-request. A Nothing scalar compares as 0, and
    ''' an error leaves the button as it was.
    ''' </summary>
    Private Sub txtRequestNumber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRequestNumber.KeyUp
        ' With three characters or fewer the button keeps its current state.
        If txtRequestNumber.Text.Length > 2 Then
            Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
            Try
                cnn.Open()
                Dim MySQL1 As String = "select SubRequestNumber from tbCompletions_Assignments where RequestNumber=?RequestNumber limit 0,1"
                Dim cmd As New MySqlCommand(MySQL1, cnn)
                cmd.Parameters.AddWithValue("?RequestNumber", txtRequestNumber.Text)
                Dim dbReturnValue As String = cmd.ExecuteScalar
                Dim dtFileID As New MySqlCommand("Select ID from PrivateInvoice where SubRequestNumber=?SubRequestNumber and DataFileID <> 0 limit 0,1", cnn)
                dtFileID.Parameters.AddWithValue("?SubRequestNumber", If(dbReturnValue, String.Empty))
                ' This only checks whether some linked PrivateInvoice exists; limit 0,1 stops at
                ' the first one.
                If dtFileID.ExecuteScalar > 0 Then
                    btnLoadSaved.Enabled = True
                    btnLoadSaved.BackColor = Color.Green
                Else
                    btnLoadSaved.Enabled = False
                    btnLoadSaved.BackColor = SystemColors.Control
                End If
            Catch ex As Exception
                If GetDebugMode() = DebugModeTypes.reportError Then
                    ReportError(ex, "GetAssignmentID: System was unable to complete the operation", "ERROR IN GetAssignmentID")
                End If

            Finally
                cnn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The text is matched against SubRequestNumber, or RequestNumber for the worksheet's request. With
    ''' several assignments, ExecuteScalar returns the first. An error returns 0.
    ''' </summary>
    Private Function GetAssignmentID(ByVal SubRequestNumber As String) As Long
        Dim cnn As New MySqlConnection(GetConnectionString(ConnectionType.Server))
        cnn.Open()
        Try
            Dim cmd As New MySqlCommand("select Distinct AssignmentID from tbCompletions_Assignments where ?SubRequestNumber in (SubRequestNumber, RequestNumber)", cnn)
            cmd.Parameters.AddWithValue("?SubRequestNumber", SubRequestNumber)
            Dim dtAdapter As New MySqlDataAdapter(cmd)
            ' No match makes ExecuteScalar return Nothing, which converts to 0.
            Dim result As Long = dtAdapter.SelectCommand.ExecuteScalar
            Return result
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "GetAssignmentID: System was unable to complete the operation", "ERROR IN GetAssignmentID")
            End If
        Finally
            cnn.Close()
        End Try
    End Function
End Class
