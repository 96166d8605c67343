Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvTicketsSpecial As Torrivex.CustomDataGridView
    Friend WithEvents dgvLocatorSummary As Torrivex.CustomDataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvFax As Torrivex.CustomDataGridView
    Friend WithEvents dgvDamages As Torrivex.CustomDataGridView
    Friend WithEvents dgvFaxed As Torrivex.CustomDataGridView
    Friend WithEvents dgvFaxCheck As Torrivex.CustomDataGridView
    Friend WithEvents dgvCompleted As CustomDataGridView
    Friend WithEvents CMSDataGridView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMSTabControl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMIAddSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIRemoveSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tcSearchControl As System.Windows.Forms.TabControl
    Friend WithEvents tpSearch1 As System.Windows.Forms.TabPage
    Friend WithEvents tpNewSearchTab As System.Windows.Forms.TabPage
    Friend WithEvents CMSCellRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MIOpenInNewWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPlannerViewLookup As System.Windows.Forms.Button
    Friend WithEvents btnPlannerView As System.Windows.Forms.Button
    Friend WithEvents btnTimeLogTabsLookup As System.Windows.Forms.Button
    Friend WithEvents btnTimeLogTabs As System.Windows.Forms.Button
    Friend WithEvents dgvLookupRequired As Torrivex.CustomDataGridView
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cbAutologFilter As System.Windows.Forms.ComboBox
    Public WithEvents btnExportPDFS As Button
    Friend WithEvents txtOOCMinutes As TextBox
    Friend WithEvents lblOOCMin As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents tbUnassignedResults As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents tbUnprocessedResults As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents tbMyTicketsResults As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents tbSpecialResults As TextBox
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents cmdExit As System.Windows.Forms.Button

    Friend WithEvents tcOverviewScreen As System.Windows.Forms.TabControl
    Friend WithEvents tpOverviewScreen As System.Windows.Forms.TabPage
    Friend WithEvents tpSearchScreen As System.Windows.Forms.TabPage
    Public WithEvents cmdAssignLocates As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
