' Builds report data on a background worker and, for the per-utility invoicing run, produces and
' records a set of files for each ticket batch. The report kind in the argument object picks the
' branch. Most kinds only call a table builder. The RunsInvoiceLac kind loops over the chosen
' utilities, selects tickets with a utility-specific summary builder and optional SQL fragment,
' and sends each non-empty batch through one fixed sequence. That sequence writes the summary as
' XML, registers it to get an invoice id, then attaches a late-ticket PDF, a popup text file, a
' cleaned LAC CSV and a compliance report to that id, all inside the LateReports folder under the
' startup path.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DirectShowLib
Imports System.Runtime.InteropServices
Imports ComponentGo
Imports ICSharpCode.SharpZipLib.Zip.ZipFile
Imports System.Data.SqlClient
Imports Torrivex.modGeneral

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler for the worker's DoWork event. e.Argument carries the ReportThreadArguments object
    ''' the caller passed when starting the worker, and the method ends by reporting progress 100.
    ''' </summary>
    Private Sub threadRunLacDetails_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadRunLacDetails.DoWork

        ' e.Argument is typed Object and is converted here. A caller passing any other type makes
        ' this line throw InvalidCastException before any folder or file is touched. A Nothing
        ' argument fails later, at args.Report.
        Dim args As ReportThreadArguments = e.Argument
        Dim st As String = System.Windows.Forms.Application.StartupPath()
        ' Every invoice XML, late PDF and LAC CSV below is written into this folder, so it must
        ' exist before the first write. The later lines rebuild the same path from
        ' Application.StartupPath. CreateDirectory also creates any missing parent folders.
        If Not System.IO.Directory.Exists(st + "\" + "LateReports\") Then
            System.IO.Directory.CreateDirectory(st + "\" + "LateReports\")
        End If
        ' report and data start out as the view form's own objects. Each matched case below
        ' replaces data, so a report kind with no case here leaves data as the form's table.
        Dim report As Object, data As DataTable
        Dim frm As New frmCrystalReportView
        report = frm.CRReport
        data = frm.data
        ' The plain report kinds take their period from args.StartDate and args.EndDate. The
        ' RunsInvoiceLac loop reads the form's calendar controls for its summaries and uses
        ' args.EndDate only for the invoice record.
        Select Case args.Report
            Case frmAlroniaReports.Report.WorkForceExport
                ' The workforce export is the only plain builder here, other than the cancelled
                ' report, that receives the utility list along with the date range.
                data = frmAlroniaReports.CreateExportListReport(args.Utilities, args.StartDate, args.EndDate)
            Case frmAlroniaReports.Report.BellClears
                ' The BellClears, outstanding and zero-units builders are each called with the
                ' same trailing False, True pair.
                data = CreateBellClears(args.StartDate, args.EndDate, False, True)
            Case frmAlroniaReports.Report.WorkForceSuperOutstanding
                data = CreateOutstanding(args.StartDate, args.EndDate, False, True)
            Case frmAlroniaReports.Report.ZeroUnits
                data = CreateZeroUnits(args.StartDate, args.EndDate, False, True)
            Case frmAlroniaReports.Report.InvoiceSuper
                ' InvoiceSuper and InvoiceSuperPreCheck differ only in the fourth argument: True
                ' here, False for the pre-check. AuditPrivate is the pre-check call with one extra
                ' trailing True.
                data = CreateSuperReportInvoice(args.Utilities, args.StartDate, args.EndDate, True, False, True)
            Case frmAlroniaReports.Report.InvoiceSuperPreCheck
                data = CreateSuperReportInvoice(args.Utilities, args.StartDate, args.EndDate, False, False, True)
            Case frmAlroniaReports.Report.AuditPrivate
                data = CreateSuperReportInvoice(args.Utilities, args.StartDate, args.EndDate, False, False, True, True)
            Case frmAlroniaReports.Report.WeeklyLACReceived
                ' The weekly LAC received table takes only the two dates and no utility list.
                data = frmAlroniaReports.CreateWeeklyLACReceived(args.StartDate, args.EndDate)
            Case frmAlroniaReports.Report.CancelledTickets
                data = frmAlroniaReports.CreateCancelledReport(args.Utilities, args.StartDate, args.EndDate)
            Case frmAlroniaReports.Report.RunsInvoiceLac
                ' Utilities are handled in the list's order, and each one finishes all its batches
                ' and files before the next starts. An empty list writes nothing and goes straight
                ' to the progress report.
                For Each utility As modGV.Utilities In args.Utilities
                    ' The branches differ only in the summary builder, its SQL fragment and, for
                    ' the Bell utilities, which table feeds the late and LAC outputs. The file
                    ' steps after the summary are the same in every branch.
                    Select Case utility
                        Case modGV.Utilities.Cogeco
                            'Cogeco
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "  and polygonCode = 'CPVS1'")
                            ' An empty batch produces no file and no record, only this message.
                            ' The loop then moves on to the CPVS2 batch.
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for CPVS1")
                            Else
                                ' The stamp uses a 12-hour clock. At 14:05:09 for Cogeco the name
                                ' is Invoice020509Cogeco.xml, and 02:05:09 gives the same stamp.
                                ' Both Cogeco batches use the same utility name, so two batches
                                ' finishing in the same second would get one path, and the second
                                ' write would replace the first file.
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                ' WriteSchema stores the column definitions along with the rows,
                                ' so ReadXml can rebuild the table with its column types.
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The returned id is the key that every later Save call and the
                                ' compliance report use. It must be obtained before any of them
                                ' run.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                ' The late table here and the LAC table below are both derived
                                ' from the same invoiced summary. The late call keeps only lates
                                ' and writes its summary to the popup file instead of a message.
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                ' Now is read again here, so the PDF stamp can differ from the XML
                                ' stamp if the second changes in between. Files of one batch are
                                ' tied together by the invoice id, not by matching names.
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                ' The template is loaded from the Reports folder under the startup
                                ' path. If the file is missing, Load throws and stops the whole
                                ' run, including the utilities still left in the loop.
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                ' The PDF must be on disk before SaveLateReport records its path
                                ' on the next lines.
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                ' Close releases the document once it has been exported. Each
                                ' batch loads a fresh document from the template.
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                ' This name has no time stamp. Every batch of a utility, for
                                ' example both Cogeco batches, gets the same Popup_Cogeco.txt
                                ' path.
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                ' This runs after the late call, which writes the popup file, so
                                ' the path recorded for this invoice id refers to content just
                                ' produced for this batch.
                                SavePopupReport(iid, popupPath, popupName)
                                ' Without the trailing flags, this builds the full LAC table from
                                ' the same invoiced summary instead of the late subset.
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                ' The cleaned table replaces the raw one, so both the CSV and the
                                ' compliance report receive the cleaned rows.
                                LacData = CleanLacDetailsData(LacData)
                                ' The table is written as a comma-delimited CSV next to the
                                ' invoice and late files.
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                ' The compliance report comes last and receives the cleaned table,
                                ' the utility, the calendar end date and the invoice id.
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                            ' The second Cogeco batch runs the same sequence on CPVS2 tickets.
                            ' Reassigning data drops the CPVS1 table, which is no longer needed
                            ' once its files and records exist.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "  and polygonCode = 'CPVS2'")

                            ' As with CPVS1, an empty CPVS2 batch only shows a message and writes
                            ' no invoice.
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for CPVS2")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' This id is separate from the CPVS1 invoice id, so each polygon
                                ' is billed as its own invoice.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                ' The path matches the one recorded for the CPVS1 batch, so both
                                ' Cogeco invoice ids point at the same popup file.
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.EnbridgeGas
                            '***********LINKLINE
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, " and tbCompletions_Assignments.ExcavatorID=28092 ")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for Linkline")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The Linkline batch gets its own invoice id, although its file
                                ' names carry the EnbridgeGas utility name.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                ' The same Popup_EnbridgeGas.txt path is recorded again for the
                                ' second Enbridge batch below.
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                            ' This is the negation of the first filter, so together the two
                            ' batches split the tickets on that id. Under SQL comparison rules, a
                            ' ticket whose ExcavatorID is NULL would match neither filter.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, " and tbCompletions_Assignments.ExcavatorID<>28092 ")

                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for Enbridge")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The remaining Enbridge tickets get a second invoice id, with
                                ' file names carrying the same utility name as the Linkline batch.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.TorontoHydro
                            ' Toronto Hydro is split on excavator names containing "entera"
                            ' anywhere, because of the % on both sides. Whether the match ignores
                            ' letter case depends on the database's collation.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, " and tbAdmin_Excavators.ExcavatorName like '%entera%' ")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for Entera")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The Entera batch gets its own invoice id under the TorontoHydro
                                ' utility name.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                            ' This is the complement of the Entera filter. Excavator names that
                            ' are NULL would match neither batch. Unlike the other fragments, this
                            ' one has no leading space before "and".
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "and tbAdmin_Excavators.ExcavatorName not like '%entera%' ")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill for Toronto Hydro")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The rest of Toronto Hydro is invoiced as a second, separate id.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.BellCanada, modGV.Utilities.BellAliant
                            ' Both Bell Canada and Bell Aliant come through here, each as its own
                            ' invoice. The start date is passed as a fifth argument, so this
                            ' summary is bounded by both calendar selections, unlike the branches
                            ' above.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "", calStartDate.SelectedDate)
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The invoice is saved from the summary before data is replaced on
                                ' the next line. Moving the replacement above this line would
                                ' invoice the LAC table instead.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                ' From here on, data holds the table built by CreateNewBellLac
                                ' over the same calendar range. The late PDF, the LAC CSV and the
                                ' compliance report all come from this table, not from the
                                ' invoiced summary. The code list string is passed through as
                                ' written.
                                data = CreateNewBellLac(calStartDate.SelectedDate, calEndDate.SelectedDate, -1, "20,4,79", False, True)
                                ' This copy goes to a fixed name in the report export folder, not
                                ' linked to the invoice id. Every Bell Canada or Bell Aliant batch
                                ' overwrites it.
                                data.WriteXml(IO.Path.Combine(LocalSettings.ReportExportFolder, "BellWeeklyLacReport.xml"))
                                ' The late table is derived from the Bell LAC table set above, not
                                ' from the summary saved with the invoice.
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                ' The LAC CSV also comes from the Bell LAC table, so its rows can
                                ' differ from the invoice XML.
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.BellToronto
                            ' Bell Toronto has the same shape as the other Bell branch, with its
                            ' own LAC builder and code list.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "", calStartDate.SelectedDate)
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' As in the other Bell branch, the invoice has to be saved before
                                ' data is reassigned below.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                ' The late, LAC and compliance outputs for Bell Toronto all come
                                ' from this table.
                                data = CreateNewBellTorontoLac(calStartDate.SelectedDate, calEndDate.SelectedDate, -1, "98", False, True)
                                ' Fixed name in the report export folder, overwritten by every Bell
                                ' Toronto batch.
                                data.WriteXml(IO.Path.Combine(LocalSettings.ReportExportFolder, "BellTorontoWeeklyLacReport.xml"))
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                ' The LAC CSV is built from the Bell Toronto LAC table, not the
                                ' invoiced summary.
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.SoldaliaHydro
                            ' Soldalia Hydro uses its own summary and LAC builders. Both LAC calls
                            ' pass True as the fifth argument. The fourth argument is True for the
                            ' late table and False for the CSV table, matching the True-or-omitted
                            ' pattern of the other branches.
                            data = CreateSoldaliaSummary(calEndDate.SelectedDate, -1, utility, "")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The Soldalia invoice XML holds the CreateSoldaliaSummary table,
                                ' which is also the input to both LAC calls below.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable
                                ' The late call adds a sixth argument, False. The CSV call below
                                ' omits it.
                                lateData = CreateLacSummarySoldalia(data, -1, utility, True, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                ' The CSV table passes False and True, so the sixth argument takes
                                ' whatever default the method declares.
                                Dim LacData As DataTable = CreateLacSummarySoldalia(data, -1, utility, False, True)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        ' All Halton Region variants share one path. The utility value passed to
                        ' CreateMitatorRegionSummary is what separates their tickets, and each
                        ' variant gets its own invoice.
                        Case modGV.Utilities.HaltonRegionStorm_Burlington, _
                    modGV.Utilities.HaltonRegionStorm_Soldalia, modGV.Utilities.HaltonRegionStorm_HaltonHills, modGV.Utilities.HaltonRegionStreet_Burlington, _
                    modGV.Utilities.HaltonRegionStreet_Soldalia, modGV.Utilities.HaltonRegionStreet_HaltonHills, modGV.Utilities.HaltonRegionTraffic_Burlington, _
                    modGV.Utilities.HaltonRegionTraffic_Oakvile, modGV.Utilities.HaltonRegionTraffic_HaltonHills, modGV.Utilities.HaltonRegionFibre_Burlington, _
                    modGV.Utilities.HaltonRegionFibre_HaltonHills
                            ' The empty fragment adds no filter. Only the Halton utility value
                            ' narrows the tickets.
                            data = CreateMitatorRegionSummary(calEndDate.SelectedDate, -1, utility, "")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' Each Halton variant reaching here gets its own invoice id, and
                                ' its files carry that variant's enum name.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        ' Blink Communications is summarised by CreateSummaryTaltario, then follows
                        ' the common steps.
                        Case modGV.Utilities.BlinkCommunications
                            ' The empty fragment leaves the Blink summary unfiltered beyond the
                            ' utility itself.
                            data = CreateSummaryTaltario(calEndDate.SelectedDate, -1, utility, "")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                ' After the Blink summary, the late and LAC tables use the general
                                ' CreateLacSummary, as in most branches.
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case modGV.Utilities.BurlingtonStorm, modGV.Utilities.BurlingtonStreet, modGV.Utilities.BurlingtonTraffic, modGV.Utilities.BurlingtonFibre
                            ' The four Burlington utilities share CreateBHSummary with no extra
                            ' filter. Each gets its own invoice, named after its own enum value.
                            data = CreateBHSummary(calEndDate.SelectedDate, -1, utility, "")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The Burlington invoice id keys the late, popup, LAC and
                                ' compliance records below.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                        Case Else
                            ' Any utility not listed above uses the general summary, with no extra
                            ' filter and no start date.
                            data = CreateSummary(calEndDate.SelectedDate, -1, utility, "")
                            If data.Rows.Count = 0 Then
                                MsgBox("No Tickets to bill")
                            Else
                                Dim invoiceXmlFilename = "Invoice" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".xml"
                                Dim invoiceXmlFilepath As String
                                invoiceXmlFilepath = Application.StartupPath + "\" + "LateReports\" + invoiceXmlFilename
                                data.WriteXml(invoiceXmlFilepath, XmlWriteMode.WriteSchema)
                                ' The id here follows the same rules as in the named branches.
                                ' File names carry whatever name Enum.GetName returns for the
                                ' value.
                                Dim iid As Long = SaveInvoiceReport(CInt(utility), args.EndDate, invoiceXmlFilepath, invoiceXmlFilename)
                                Dim lateData As DataTable = CreateLacSummary(data, -1, utility, True, False)
                                Dim filename As String
                                Dim filepath As String
                                filename = "Late" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".pdf"
                                filepath = Application.StartupPath + "\" + "LateReports\" + filename
                                Dim rep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                                rep.Load(Application.StartupPath + "\" + "Reports\" + "LatesReportNew.rpt")
                                rep.SetDataSource(lateData)
                                rep.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, filepath)
                                rep.Close()
                                SaveLateReport(iid, filepath, filename)
                                Dim popupName As String = "Popup_" + [Enum].GetName(GetType(modGV.Utilities), utility) + ".txt"
                                Dim popupPath As String = Application.StartupPath + "\" + "LateReports\" + popupName
                                SavePopupReport(iid, popupPath, popupName)
                                Dim LacData As DataTable = CreateLacSummary(data, -1, utility)
                                Dim LacName As String = "LAC" + Now.ToString("hhmmss") + [Enum].GetName(GetType(modGV.Utilities), utility) + ".csv"
                                Dim Lacpath As String = Application.StartupPath + "\" + "LateReports\" + LacName
                                LacData = CleanLacDetailsData(LacData)
                                DataTable2CSV(LacData, Lacpath, ",")
                                SaveLACReport(iid, Lacpath, LacName)
                                ' This is the last step for a fallback utility. The loop then
                                ' continues with the next entry in args.Utilities.
                                GenerateComplianceReport(LacData, utility, calEndDate.SelectedDate, iid)
                            End If
                    End Select
                Next
        End Select
        ' This line is reached only if no step above throws. An exception from DoWork ends the
        ' run, and the BackgroundWorker passes it to the completed handler in e.Error. Files and
        ' records from batches that already finished stay in place. ReportProgress throws if the
        ' worker does not have progress reporting enabled. The value is 100 for every report kind.
        threadRunLacDetails.ReportProgress(100)
    End Sub
End Class
