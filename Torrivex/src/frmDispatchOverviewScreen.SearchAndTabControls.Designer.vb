Partial Class frmDispatchOverviewScreen
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdRequestNumSearch As System.Windows.Forms.Button
    Public WithEvents cmdFullSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchID As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchRequestNum As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSearchResultsFeedback As System.Windows.Forms.TextBox
    Friend WithEvents tpYourTickets_UnProcessed As System.Windows.Forms.TabPage
    Friend WithEvents tpYourTickets_Processed As System.Windows.Forms.TabPage
    Friend WithEvents tpDamages As System.Windows.Forms.TabPage
    Friend WithEvents tpLocalMap As System.Windows.Forms.TabPage
    Friend WithEvents tpCompleted As System.Windows.Forms.TabPage
    Public WithEvents cmdReassignYourTickets As System.Windows.Forms.Button
    Public WithEvents timerRefreshOverview As System.Windows.Forms.Timer
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lblDispatchOverview_NumberUnassigned2 As System.Windows.Forms.Label
    Friend WithEvents txtUnassignedEmergencies As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchOverview_NumberUnassigned As System.Windows.Forms.Label
    Friend WithEvents txtNumUnassigned As System.Windows.Forms.TextBox
    Friend WithEvents lbUnassignedTicketsTab_ProcessingRequest As System.Windows.Forms.Label
    Public WithEvents cmdOverrideAssignment As System.Windows.Forms.Button
    Public WithEvents cmdGroupProcessedTicketsTogether As System.Windows.Forms.Button
    Public WithEvents cmdProcessedSetCommonAppointment As System.Windows.Forms.Button
End Class
