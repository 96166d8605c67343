Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    Public WithEvents gbSubStatus As System.Windows.Forms.GroupBox
    Friend WithEvents SubStatus As System.Windows.Forms.ComboBox
    Public WithEvents btnPrintAutolog As System.Windows.Forms.Button
    Protected WithEvents cmdChangeCallType As System.Windows.Forms.Button
    Friend WithEvents rbMailbox As System.Windows.Forms.RadioButton
    Friend WithEvents rbLeftOnSite As System.Windows.Forms.RadioButton
    Friend WithEvents btnAddDrawingFromDocument As System.Windows.Forms.Button
    Friend WithEvents lblCustomAutolog As System.Windows.Forms.Label
    Friend WithEvents tbCustomAutolog As System.Windows.Forms.TextBox
    Friend WithEvents btnAddCustomAutolog As System.Windows.Forms.Button
    Public WithEvents btnPrintPDFs As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbNoDetail As System.Windows.Forms.RadioButton
    Friend WithEvents btnClear As System.Windows.Forms.Button
End Class
