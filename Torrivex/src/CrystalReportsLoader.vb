' Run drops the calling thread to lowest priority, then opens the Reports\OOCPrintout.rpt file
' beside the executable in a ReportDocument and closes it straight away.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

Public Class CrystalReportsLoader
    Public Sub New()

    End Sub
    Public Sub Run(ByVal thisThread As BackgroundWorker)
        System.Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Lowest
        Using rpt As New ReportDocument
            rpt.Load(Application.StartupPath & "\Reports\OOCPrintout.rpt")
            rpt.Close()
        End Using
    End Sub
End Class
