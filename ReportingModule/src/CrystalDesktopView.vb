' Shows a report in a desktop window through Crystal Reports. Produce runs the report's query on
' the database, adds a SubTitle column to the result, writes the report's stored layout bytes to
' its file path, loads that file into a ReportDocument bound to the table, and shows it in a
' CrystalReportForm. DB and report must both be set first, as Factory.GetCrystalDesktopView does;
' otherwise the first use throws and Produce returns False.
Imports VelviDex
Public Class CrystalDesktopView
    Implements IReportBehaviour

    Private _DB As IVelviDexDB

    Public Property DB() As IVelviDexDB
        Get
            Return _DB
        End Get
        Set(ByVal Value As IVelviDexDB)
            _DB = Value
        End Set
    End Property

    Private classReport As IReport
    Private classODBCCconnectionString As String

    Public Function Produce() As Boolean Implements IReportBehaviour.Produce

        Try

            Dim table As DataTable
            ' A Nothing table takes the message branch below, where Produce still returns True, so
            ' True only means that no exception occurred.
            table = _DB.SelectTable(report.Query, True, False)

            Dim rpt As New CrystalReportForm
            If Not IsNothing(table) Then
                table.TableName = report.QueryName
                table.TableName = "Parameters"
                ' Every row carries the same SubTitle value, because this one table is the
                ' report's only data source.
                table.Columns.Add("SubTitle")
                For Each row As DataRow In table.Rows
                    row.Item("SubTitle") = report.SubTitle
                Next

                rpt.CrystalReportViewer1.Visible = True
                Dim DOC As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ' FileMode.Create replaces any existing file at FilePath. The Using block closes
                ' the stream so the bytes are written out before DOC.Load reads the file.
                Using fsReport As New IO.FileStream(report.FilePath, IO.FileMode.Create, IO.FileAccess.Write)
                    fsReport.Write(report.FileBytes, 0, report.FileBytes.Length)
                End Using
                DOC.Load(report.FilePath)
                DOC.SetDataSource(table)
                rpt.CrystalReportViewer1.DisplayToolbar = True
                rpt.CrystalReportViewer1.ReportSource = DOC
                rpt.CrystalReportViewer1.Refresh()
                ' Show is modeless, so Produce returns while the report window stays open.
                rpt.Show()
            Else
                MsgBox("The system was unable to find any auxilary drawings for this locate." & vbCrLf & "Either none exist yet or there is an error accessing the database. ", MsgBoxStyle.Exclamation, "UNABLE TO ACCESS AUXILIARY SHEETS")
                rpt.CrystalReportViewer1.Visible = False
            End If
            Return True
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "Produce: System was unable to complete the operation", "ERROR IN Produce")
            End If
            Return False
        Finally

        End Try
    End Function
    Public Property report() As IReport
        Get
            Return classReport
        End Get
        Set(ByVal Value As IReport)
            classReport = Value
        End Set
    End Property

    Private CrystalReportViewer1 As Global.CrystalDecisions.Windows.Forms.CrystalReportViewer

End Class
