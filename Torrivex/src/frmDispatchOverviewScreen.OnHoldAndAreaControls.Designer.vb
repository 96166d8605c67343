Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDispatcherRemarksUnproc As System.Windows.Forms.Button
    Friend WithEvents btnDispatcherRemarksProc As System.Windows.Forms.Button
    Friend WithEvents btnDispatcherRemarksSearch As System.Windows.Forms.Button
    Friend WithEvents btnDispatcherRemarksActive As System.Windows.Forms.Button
    Friend WithEvents btnDispatcherRemarksSpecial As System.Windows.Forms.Button
    Public WithEvents btnArchiveMyTickets As System.Windows.Forms.Button
    Public WithEvents btnOnHoldSearch As System.Windows.Forms.Button
    Public WithEvents btnOnHoldLookup As System.Windows.Forms.Button
    Public WithEvents btnOnHoldUnassigned As System.Windows.Forms.Button
    Public WithEvents btnOnHoldUnprocessed As System.Windows.Forms.Button
    Public WithEvents btnOnHoldProcessed As System.Windows.Forms.Button
    Public WithEvents btnOnHoldActive As System.Windows.Forms.Button
    Public WithEvents btnOnHoldSpecial As System.Windows.Forms.Button
    Friend WithEvents timerRefreshSummary As System.Windows.Forms.Timer
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tbActiveResults As System.Windows.Forms.TextBox
    Friend WithEvents lblRegion As System.Windows.Forms.Label
    Friend WithEvents lblLocateRegion As System.Windows.Forms.Label
    Friend WithEvents btnSaveRegions As System.Windows.Forms.Button
    Friend WithEvents gbAreaInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblPolygonManager As System.Windows.Forms.Label
    Friend WithEvents lblManager As System.Windows.Forms.Label
    Friend WithEvents lblPolygonAreaID As System.Windows.Forms.Label
    Friend WithEvents lblAreaID As System.Windows.Forms.Label
    Friend WithEvents lblAddNewArea As System.Windows.Forms.Label
    Friend WithEvents btnAddNewPolygon As System.Windows.Forms.Button
    Friend WithEvents cbAreaLeadHands As System.Windows.Forms.ComboBox
    Friend WithEvents btnREMOVEME As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbLookupResults As System.Windows.Forms.TextBox
    Friend WithEvents tpMyActivityLog As System.Windows.Forms.TabPage
    Friend WithEvents dgvMyActivityLog As Torrivex.CustomDataGridView
    Friend WithEvents dgvOverviewScreen As Torrivex.CustomDataGridView
    Friend WithEvents dgvYourTickets_Unprocessed As Torrivex.CustomDataGridView
    Friend WithEvents dgvYourTickets_Processed As Torrivex.CustomDataGridView
    Friend WithEvents dgvSearch1 As Torrivex.CustomDataGridView
    Friend WithEvents dgvActiveTickets As Torrivex.CustomDataGridView
End Class
