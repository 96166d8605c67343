' Builds a button menu of reports inside Panel1 and runs the report the user picks. Categories
' come from the tbAdmin_ReportCategories table. Clicking one clears the panel and lists that
' category's reports from ReportSource, and each button carries its IReport in Tag so
' ReportButton_click can configure and produce it. When setting 16 equals 1, an Advanced entry
' lists the rows of AdvancedData, and their button names are resolved to methods by reflection.
' Every view is rebuilt from scratch, so ClearPanel must run before a Load routine, and Back
' returns to the category list.
Imports Torrivex.modGV
Imports ReportingModule
Imports MySql.Data.MySqlClient
Imports Torrivex.modGlobalFunctions
Imports VelviDex.CodeConstructionTools

Public Class frmReports

    'Connection string for MySQL database
    Public MySQLDriver As String = GetConnectionString(ConnectionType.Server)

    ''' <summary>
    ''' Categories load outside the Try, so a database failure there propagates out of Load, while
    ''' any error from SyncReports is silently swallowed.
    ''' </summary>
    Private Sub frmReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadCategories()

        Try
            ' ContainsKey guards the lookup so a missing setting simply skips the sync.
            If Settings.ContainsKey(16) Then
                If Settings(16) = 1 Then

                    Call SyncReports()

                End If
            End If
        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Each row takes 30 pixels starting at y=10, so three categories put buttons at 10, 40 and 70,
    ''' Advanced (if enabled) at 100 and Exit at 130. Each label sits 5 pixels lower at x=140 to
    ''' line up with its 25-pixel-high button.
    ''' </summary>
    Private Sub LoadCategories()

        ''' Ver 2.12.3 loads report categories from MySQL Database

        Dim sqlConnection As New MySqlConnection(MySQLDriver)

        Dim command As MySqlCommand
        Dim dataadapter As MySqlDataAdapter
        Dim SQLDataSet As DataSet

        Try

            ' Any exception from opening or filling skips the remaining buttons, Exit included,
            ' and propagates to the caller after Finally closes the connection.
            sqlConnection.Open()
            Dim SQL As String

            SQL = "select * from tbAdmin_ReportCategories"

            command = New MySqlCommand(SQL, sqlConnection)

            dataadapter = New MySqlDataAdapter(command)

            SQLDataSet = New DataSet()
            dataadapter.Fill(SQLDataSet, "tbCategories")

            Dim topcord As Integer = 10


            For Each dr As DataRow In SQLDataSet.Tables(0).Rows

                Dim b = New Button
                b.Size = New Size(120, 25)
                b.Location = New Point(10, topcord)
                b.ForeColor = Color.White
                b.BackColor = Color.Red
                b.Text = dr.Item("CategoryName")
                ' The category ID is stored as the button name, and Button_click converts it back
                ' with CInt to choose which reports to list.
                b.Name = dr.Item("CategoryID")
                AddHandler b.Click, AddressOf Button_click

                Dim l As New Label
                l.Text = dr.Item("Description")
                l.AutoSize = True
                l.Location = New Point(140, topcord + 5)
                l.TextAlign = ContentAlignment.BottomLeft

                Panel1.Controls.Add(b)

                Panel1.Controls.Add(l)

                topcord += 30

            Next

            ' Closed as soon as the rows are read, and the Finally close covers the failure path.
            sqlConnection.Close()

            If Settings.ContainsKey(16) Then
                If Settings(16) = 1 Then

                    Dim bAdvanced = New Button
                    bAdvanced.ForeColor = Color.White
                    bAdvanced.BackColor = Color.Red
                    bAdvanced.Size = New Size(120, 25)
                    bAdvanced.Location = New Point(10, topcord)
                    bAdvanced.Text = "Advanced"
                    bAdvanced.Name = "Advanced"
                    AddHandler bAdvanced.Click, AddressOf AdvancedReportsCategory_Click
                    Panel1.Controls.Add(bAdvanced)
                    topcord += 30

                End If
            End If

            Dim bexit = New Button
            bexit.ForeColor = Color.White
            bexit.BackColor = Color.Gray
            bexit.Size = New Size(120, 25)
            bexit.Location = New Point(10, topcord)
            bexit.Text = "Exit"
            bexit.Name = "Exit"
            AddHandler bexit.Click, AddressOf Exitbutton_click
            Panel1.Controls.Add(bexit)

        Finally
            sqlConnection.Close()
        End Try


    End Sub


    ''' <summary>
    ''' AccessLevel defaults to 1, and Button_click passes 1. GetList returns a Collection of
    ''' IReport, and an empty one still yields Back at y=10 and Exit at y=40.
    ''' </summary>
    Private Sub LoadReports(ByVal ReportCategory As Integer, Optional ByVal AccessLevel As Integer = 1)
        Dim report As IReport
        Dim repsource As New ReportSource(cnn)
        Dim lrep As Collection
        Dim topcord As Integer

        lrep = repsource.GetList(ReportCategory, AccessLevel)

        topcord = 10
        For Each report In lrep

            Dim b = New Button
            b.ForeColor = Color.White
            b.BackColor = Color.Green
            b.Size = New Size(120, 25)
            b.Location = New Point(10, topcord)
            b.Text = report.Name
            b.Name = report.Name
            ' The report object rides in Tag so ReportButton_click needs no second lookup.
            b.Tag = report
            AddHandler b.Click, AddressOf ReportButton_click

            Dim l As New Label
            l.Text = report.Description
            l.AutoSize = True
            l.Location = New Point(140, topcord + 5)
            l.TextAlign = ContentAlignment.BottomLeft

            Panel1.Controls.Add(b)

            Panel1.Controls.Add(l)

            topcord += 30

        Next

        Dim b1 = New Button
        b1.ForeColor = Color.White
        b1.BackColor = Color.Blue
        b1.Size = New Size(120, 25)
        b1.Location = New Point(10, topcord)
        b1.Text = "Back"
        b1.Name = "Back"
        AddHandler b1.Click, AddressOf BackButton_click
        Panel1.Controls.Add(b1)
        topcord += 30

        Dim bexit = New Button
        bexit.ForeColor = Color.White
        bexit.BackColor = Color.Gray
        bexit.Size = New Size(120, 25)
        bexit.Location = New Point(10, topcord)
        bexit.Text = "Exit"
        bexit.Name = "Exit"
        AddHandler bexit.Click, AddressOf Exitbutton_click
        Panel1.Controls.Add(bexit)

    End Sub

    Private Sub AdvancedReportsCategory_Click(sender As Object, e As EventArgs)
        ClearPanel()

        ' This view starts at y=30 rather than 10 and places Exit at topcord+30 without advancing
        ' topcord, so with two rows Back lands at 90 and Exit at 120.
        Dim topcord As Integer = 30

        For Each report As DataRow In AdvancedData.Rows

            Dim b = New Button
            b.ForeColor = Color.White
            b.BackColor = Color.Green
            b.Size = New Size(120, 25)
            b.Location = New Point(10, topcord)
            b.Text = report.Item("ButtonName")
            ' Name holds the method name that HandleAdvancedReports looks up, while ButtonName is
            ' only the visible caption.
            b.Name = report.Item("Name")
            AddHandler b.Click, AddressOf HandleAdvancedReports
            Panel1.Controls.Add(b)

            Dim l As New Label
            l.Text = report.Item("Description")
            l.AutoSize = True
            l.Location = New Point(140, topcord + 5)
            l.TextAlign = ContentAlignment.BottomLeft
            Panel1.Controls.Add(l)

            topcord += 30

        Next


        Dim bBack = New Button
        bBack.ForeColor = Color.White
        bBack.BackColor = Color.Blue
        bBack.Size = New Size(120, 25)
        bBack.Location = New Point(10, topcord)
        bBack.Text = "Back"
        bBack.Name = "Back"
        AddHandler bBack.Click, AddressOf BackButton_click
        Panel1.Controls.Add(bBack)

        Dim bexit = New Button
        bexit.ForeColor = Color.White
        bexit.BackColor = Color.Gray
        bexit.Size = New Size(120, 25)
        bexit.Location = New Point(10, topcord + 30)
        bexit.Text = "Exit"
        bexit.Name = "Exit"
        AddHandler bexit.Click, AddressOf Exitbutton_click
        Panel1.Controls.Add(bexit)


    End Sub

    Private Sub HandleAdvancedReports(sender As Object, e As EventArgs)
        ' handle request by name

        Try
            Dim b As Button = CType(sender, Button)

            Dim cls As Type = GetType(AdvancedReports)

            ' The empty Type array restricts the lookup to a public overload taking no parameters,
            ' and if none matches, mi is Nothing and the click does nothing.
            Dim mi As System.Reflection.MethodInfo = cls.GetMethod(b.Name, New Type() {})

            If mi IsNot Nothing Then
                mi.Invoke(Me, Nothing)
            End If
        Catch ex As Exception
            ' Errors are shown only in reportError debug mode and are otherwise discarded.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.HandleAdvancedReports: System was unable to complete the operation", "ERROR IN frmCompletions.HandleAdvancedReports")
            End If
            Return
        End Try

    End Sub

    Private Sub ClearPanel()
        ' Disposing a control removes it from its parent's Controls collection, so index 0 refers
        ' to the next remaining control and Count falls to zero.
        Do While Panel1.Controls.Count > 0
            Panel1.Controls(0).Dispose()
        Loop
    End Sub

    Private Sub BackButton_click(sender As Object, e As EventArgs)
        ' Clearing first is required because LoadCategories only adds to Panel1 and never removes
        ' anything.
        ClearPanel()

        Call LoadCategories()

    End Sub

    Private Sub Exitbutton_click(sender As Object, e As EventArgs)
        Me.Close()

    End Sub

    Private Sub Button_click(sender As Object, e As EventArgs)
        Dim b As Button = CType(sender, Button)
        ' Read before ClearPanel disposes the clicked button.
        Dim category As Integer = CInt(b.Name)
        ClearPanel()

        LoadReports(category, 1)

    End Sub

    Private Sub ReportButton_click(sender As Object, e As EventArgs)

        Try
            Dim rep As IReport = CType(CType(sender, Button).Tag, IReport)
            ' Report files are expected in a Reports folder beside the executable, so a File of
            ' sales.rpt becomes StartupPath\Reports\sales.rpt.
            rep.FilePath = Application.StartupPath & "\Reports\" & rep.File
            ' Both behaviours are attached before Produce: one collects parameters through a
            ' WinForms parameter form from the factory, and the other renders through a Crystal
            ' desktop view on cnn.
            rep.ChangeParameterBehaviour(Factory.GetParametersWinForm(rep))
            rep.ChangeReportBehaviour(Factory.GetCrystalDesktopView(cnn, rep))
            rep.Produce()

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "frmCompletions.ReportButton_click: System was unable to complete the operation", "ERROR IN frmCompletions.ReportButton_click")
            End If
            Return
        End Try


    End Sub

    ''' <summary>
    ''' Function signatures for reports keyed by a date range, by month and year, or by month, year
    ''' and a polygon string, each returning a DataTable.
    ''' </summary>
    Delegate Function DateRangeReport(StartDate As Date, EndDate As Date) As DataTable
    Delegate Function MonthReport(Month As Integer, Year As Integer) As DataTable
    Delegate Function MonthYearPolygonReport(Month As Integer, Year As Integer, Polygon As String) As DataTable
End Class
