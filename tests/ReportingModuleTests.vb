Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports ReportingModule
Imports VelviDex

''' <summary>
''' ReportingModule's jobs as frmReports joins them: the report list from tbReports, the parameters
''' form, Produce into the Crystal viewer (on the locator's SQLite file) and the ODBC web output.
''' </summary>
<Collection("Database")>
Public Class ReportingModuleTests
    Private ReadOnly db As TestDatabase
    Private ReadOnly reports As String
    Private ReadOnly folder As String

    Public Sub New(ByVal db As TestDatabase)
        Me.db = db
        reports = db.CreateDatabase("reports")
        db.PointSettings(reports)
        folder = Directory.CreateDirectory(Path.Combine(db.Folder, reports)).FullName
        MySqlHelper.ExecuteNonQuery(TestDatabase.ConnectionStringFor(reports),
            "CREATE TABLE IF NOT EXISTS tbReports (ReportID INT PRIMARY KEY, Name VARCHAR(50), Description VARCHAR(100), Query TEXT, QueryName VARCHAR(50), SubTitle VARCHAR(100), File VARCHAR(50), FileBytes BLOB, AccessLevel INT);" &
            "CREATE TABLE IF NOT EXISTS tbReport_Categories (ReportID INT, CategoryID INT);" &
            "CREATE TABLE IF NOT EXISTS tbReport_AssociatedParameters (ReportID INT, ParameterID INT);" &
            "CREATE TABLE IF NOT EXISTS tbReport_Parameters (ParameterID INT PRIMARY KEY, Type INT, Prompt VARCHAR(100), Name VARCHAR(50), Query TEXT, IDColumn VARCHAR(50), NameColumn VARCHAR(50));" &
            "CREATE TABLE IF NOT EXISTS Locators (LocatorID INT, Name VARCHAR(50));" &
            "CREATE TABLE IF NOT EXISTS Sales (Day DATE, LocatorID INT, Amount INT);" &
            "DELETE FROM tbReports; DELETE FROM tbReport_Categories; DELETE FROM tbReport_AssociatedParameters; DELETE FROM tbReport_Parameters; DELETE FROM Locators; DELETE FROM Sales;" &
            "INSERT INTO tbReports VALUES (1, 'Sales', 'Sales since a day', 'select Day, Amount from Sales where Day >= ''[1]'' and LocatorID = [2] order by Day', 'Sales', 'From [1] for [2]', 'sales.rpt', 'template', 1)," &
            " (2, 'Other', 'Other level', 'select 1', 'X', NULL, 'x.rpt', 'template', 3);" &
            "INSERT INTO tbReport_Categories VALUES (1, 2), (2, 2);" &
            "INSERT INTO tbReport_AssociatedParameters VALUES (1, 1), (1, 2), (2, 1);" &
            "INSERT INTO tbReport_Parameters VALUES (1, 1, 'Since', 'Since', NULL, NULL, NULL), (2, 4, 'Locator', 'Locator', 'select LocatorID, Name from Locators order by Name', 'LocatorID', 'Name');" &
            "INSERT INTO Locators VALUES (7, 'Ann'), (8, 'Bob');" &
            "INSERT INTO Sales VALUES ('2024-02-28', 8, 1), ('2024-03-05', 8, 2), ('2024-03-12', 8, 3), ('2024-03-12', 7, 4)")
    End Sub

    Private Function SalesReport() As IReport
        Return New ReportSource(New MySQLDB(TestDatabase.ConnectionStringFor(reports))).GetList(2, 1)("Sales")
    End Function

    ''' <summary>Fills the parameters form as a user would: 5 March 2024 and locator Bob, then Done.</summary>
    Private Shared Sub FillIn(ByVal form As ParameterForm)
        CType(form.Controls.Find("Parameter1", True)(0), DateTimePicker).Value = #3/5/2024#
        Dim combo = CType(form.Controls.Find("Parameter2", True)(0), ComboBox)
        combo.SelectedIndex = combo.FindStringExact("Bob")
        CType(form.Controls.Find("btnDone", True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ListsTheReportsOfACategoryAndLevelWithTheirParameters()
        Dim list = New ReportSource(New MySQLDB(TestDatabase.ConnectionStringFor(reports))).GetList(2, 1)
        Assert.Equal(1, list.Count)
        Dim report As IReport = list("Sales")
        Assert.Equal("sales.rpt", report.File)
        Assert.Equal(Text.Encoding.ASCII.GetBytes("template"), report.FileBytes)
        Assert.Equal("Since", CType(report.Parameters("1"), Parameter).Prompt)
        Assert.Equal(Parameter.TypeofParam.PDropDown, CType(report.Parameters("2"), Parameter).type)
    End Sub

    <Fact>
    Public Sub ParametersFormTakesADateAndAListChoice()
        Dim report = SalesReport()
        Dim asked As Boolean
        WhenShown(Of ParameterForm)(AddressOf FillIn, Sub() asked = Factory.GetParametersWinForm(report).getParameterValues())
        Assert.True(asked)
        Assert.Equal("2024-03-05", CType(report.Parameters("1"), Parameter).Value)
        Assert.Equal("8", CType(report.Parameters("2"), Parameter).Value)
        Assert.Equal("Bob", CType(report.Parameters("2"), Parameter).DisplayValue)
    End Sub

    <Fact>
    Public Sub ProduceShowsTheLocatorsRowsInTheCrystalViewer()
        Dim local As New SQLiteDB("Data Source=" & Path.Combine(folder, "local.db") & ";Version=3;")
        local.ExecuteNonQuery("create table if not exists Sales (Day datetime, LocatorID integer, Amount integer); delete from Sales")
        For Each sale In {({#2/28/2024#, 8, 1}), ({#3/5/2024 8:00:00 AM#, 8, 2}), ({#3/12/2024#, 8, 3})}
            local.ExecuteParameterizedNonQuery("insert into Sales values (@d, @l, @a)", New Dictionary(Of String, Object) From {{"@d", local.ConvertDateAndTime(sale(0))}, {"@l", sale(1)}, {"@a", sale(2)}}, False)
        Next
        Dim report = SalesReport()
        Directory.CreateDirectory(Path.Combine(folder, "Reports"))
        report.FilePath = Path.Combine(folder, "Reports", report.File)
        report.ChangeParameterBehaviour(Factory.GetParametersWinForm(report))
        report.ChangeReportBehaviour(Factory.GetCrystalDesktopView(local, report))
        Dim produced As Boolean
        WhenShown(Of ParameterForm)(AddressOf FillIn, Sub() produced = report.Produce())
        Assert.True(produced)
        Dim viewerForm = Application.OpenForms.OfType(Of CrystalReportForm)().Last()
        Dim document = CType(CType(viewerForm.Controls(0), CrystalDecisions.Windows.Forms.CrystalReportViewer).ReportSource, ReportDocument)
        viewerForm.Close()
        Dim export = Path.Combine(folder, "export.txt")
        document.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, export)
        Dim lines = File.ReadAllLines(export)
        Assert.Equal({"Day", "Amount", "SubTitle"}, lines(0).Split(vbTab))
        Assert.Equal({"2", "3"}, lines.Skip(1).Select(Function(l) l.Split(vbTab)(1)).ToArray())
        Assert.Equal("From 2024-03-05 for Bob", lines(1).Split(vbTab)(2))
        Assert.Equal("template", File.ReadAllText(report.FilePath))
    End Sub

    <Fact>
    Public Sub WebOutputWritesTheSessionsXmlOverOdbc()
        Dim report = SalesReport()
        CType(report.Parameters("1"), Parameter).Value = "2024-03-05"
        CType(report.Parameters("2"), Parameter).Value = "8"
        Dim odbc = "Driver={MariaDB Unicode};Server=" & TestDatabase.Server & ";Port=3306;Database=" & reports & ";User=" & TestDatabase.User & ";Password=" & TestDatabase.Password & ";"
        report.ChangeReportBehaviour(Factory.GetWebReportView(odbc, report, "session1", folder & Path.DirectorySeparatorChar))
        Assert.True(report.Produce())
        Dim output As New DataSet()
        output.ReadXml(Path.Combine(folder, "session1", "sales.rpt.xml"))
        Assert.Equal({"2", "3"}, output.Tables("Sales").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Amount"))).ToArray())
    End Sub

    <Fact>
    Public Sub ReportingSettingsLoadTheSavedOptions()
        Dim file = Path.Combine(folder, "reporting.xml")
        db.PointSettings(reports, file).Save()
        Settings.DBName = "other"
        Dim loaded As New ReportingSettings(file)
        Assert.Equal(reports, CStr(Settings.DBName))
        db.PointSettings(reports)
    End Sub

    <Fact>
    Public Sub TheScreenThatAskedForTheReportIsEnabledAfterItsParameters()
        Dim screen As New Form
        screen.Show()
        Try
            WhenShown(Of ParameterForm)(AddressOf FillIn, Sub() Factory.GetParametersWinForm(SalesReport()).getParameterValues())
            Assert.True(screen.Enabled)
        Finally
            screen.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AReportRowAddedWithoutItsTemplateLeavesItsCategoryListed()
        db.LoadSchema()
        db.Execute("INSERT IGNORE INTO tbReports (ReportID, Name, Query, File, FileBytes) VALUES (7201, 'With72', 'select 1', 'with72.rpt', 'template');" &
                   "INSERT IGNORE INTO tbReports (ReportID, Name, Query, File) VALUES (7202, 'Without72', 'select 1', 'without72.rpt');" &
                   "INSERT IGNORE INTO tbReport_Categories VALUES (7201, 72, 1), (7202, 72, 1)")
        Dim list As Collection = Nothing
        WhenShown(Of frmBugForm)(Sub(f) f.Close(), Sub() list = New ReportSource(New MySQLDB(db.ConnectionString)).GetList(72, 1))
        Assert.Equal(2, list.Count)
    End Sub
End Class
