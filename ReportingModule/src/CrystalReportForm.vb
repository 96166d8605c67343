''' <summary>
''' Window hosting CrystalReportViewer1. CrystalDesktopView sets its ReportSource and shows it
''' non-modally.
''' </summary>
Public Class CrystalReportForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

End Class
