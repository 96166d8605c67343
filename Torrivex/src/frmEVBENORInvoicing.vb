' Defines the designer half of an invoicing form: the layout, two calendar pickers for the start
' and end dates, a read-only grid with ID and Utility columns, an invoice grid, invoice and undo
' buttons, and a marquee progress bar with a background worker that can report progress. The
' constructor must run InitializeComponent before any control field is used. The form also holds
' state: fixed code strings for five tiers, a dictionary keyed by string, a rates table, an area
' array and a running total.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No initializer, so this stays Nothing until code assigns an array.
    ''' </summary>
    Private LACAreas() As LACArea
    ''' <summary>
    ''' All five standard tiers share one value, so picking tier 1 or tier 5 gives the same string.
    ''' </summary>
    Private LOCATE_STANDARD_1 As String = "889265NM"
    Private LOCATE_STANDARD_2 As String = "889265NM"
    Private LOCATE_STANDARD_3 As String = "889265NM"
    Private LOCATE_STANDARD_4 As String = "889265NM"
    Private LOCATE_STANDARD_5 As String = "889265NM"
    ''' <summary>
    ''' The five regular emergency tiers also share one value, which differs from the standard
    ''' tiers' value.
    ''' </summary>
    Private LOCATE_EMERG_REG_1_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_2_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_3_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_4_UTIL As String = "889270NM"
    Private LOCATE_EMERG_REG_5_UTIL As String = "889270NM"
    Private LOCATE_EMERG_AFTER_1_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_2_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_3_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_4_UTIL As String = "889275NM"
    Private LOCATE_EMERG_AFTER_5_UTIL As String = "889275NM"
    Private SURVEY_CODE As String = "920106NM"
    ''' <summary>
    ''' Starts at 0.
    ''' </summary>
    Private _EVBENORTotalUtilities As Integer
    ''' <summary>
    ''' Created with the form; calling Add with a key that is already present throws, while
    ''' assigning through the indexer overwrites it.
    ''' </summary>
    Private LateUtilities As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Unlike the fields above, each tier here has its own value, and the number goes up by one per
    ''' tier, for example from 889265NM at tier 1 to 889269NM at tier 5.
    ''' </summary>
    Private TORONTO_STANDARD_1 As String = "889265NM"
    Private TORONTO_STANDARD_2 As String = "889266NM"
    Private TORONTO_STANDARD_3 As String = "889267NM"
    Private TORONTO_STANDARD_4 As String = "889268NM"
    Private TORONTO_STANDARD_5 As String = "889269NM"
    Private TORONTO_EMERG_1 As String = "889270NM"
    Private TORONTO_EMERG_2 As String = "889271NM"
    Private TORONTO_EMERG_3 As String = "889272NM"
    Private TORONTO_EMERG_4 As String = "889273NM"
    Private TORONTO_EMERG_5 As String = "889274NM"
    Private TORONTO_EMERG_AFTER_1 As String = "889275NM"
    Private TORONTO_EMERG_AFTER_2 As String = "889276NM"
    Private TORONTO_EMERG_AFTER_3 As String = "889277NM"
    Private TORONTO_EMERG_AFTER_4 As String = "889278NM"
    Private TORONTO_EMERG_AFTER_5 As String = "889279NM"
    ''' <summary>
    ''' The project tiers continue the same pattern in a separate range, from 084449NM at tier 1 up
    ''' to 084463NM for the after-hours tier 5.
    ''' </summary>
    Private TORONTO_PROJECT_1 As String = "084449NM"
    Private TORONTO_PROJECT_2 As String = "084450NM"
    Private TORONTO_PROJECT_3 As String = "084451NM"
    Private TORONTO_PROJECT_4 As String = "084452NM"
    Private TORONTO_PROJECT_5 As String = "084453NM"
    Private TORONTO_PROJECT_EMERG_1 As String = "084454NM"
    Private TORONTO_PROJECT_EMERG_2 As String = "084455NM"
    Private TORONTO_PROJECT_EMERG_3 As String = "084456NM"
    Private TORONTO_PROJECT_EMERG_4 As String = "084457NM"
    Private TORONTO_PROJECT_EMERG_5 As String = "084458NM"
    Private TORONTO_PROJECT_EMERG_AFTER_1 As String = "084459NM"
    Private TORONTO_PROJECT_EMERG_AFTER_2 As String = "084460NM"
    Private TORONTO_PROJECT_EMERG_AFTER_3 As String = "084461NM"
    Private TORONTO_PROJECT_EMERG_AFTER_4 As String = "084462NM"
    Private TORONTO_PROJECT_EMERG_AFTER_5 As String = "084463NM"

    ''' <summary>
    ''' Stays Nothing until a table is assigned.
    ''' </summary>
    Private BillingRates As DataTable

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent creates it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLacDetails = New System.Windows.Forms.Label()
        Me.ProgressBarLacDetails = New System.Windows.Forms.ProgressBar()
        Me.threadRunLacDetails = New System.ComponentModel.BackgroundWorker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gridInvoices = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbArchivedUtilities = New System.Windows.Forms.CheckBox()
        Me.btnInvoice = New System.Windows.Forms.Button()
        Me.btnUndoInvoicing = New System.Windows.Forms.Button()
        Me.fgLateUtilities = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Utility = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.calEndDate = New Torrivex.Calendar()
        Me.calStartDate = New Torrivex.Calendar()
        Me.Panel2.SuspendLayout()
        CType(Me.gridInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgLateUtilities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLacDetails
        '
        Me.lblLacDetails.AutoSize = True
        Me.lblLacDetails.Location = New System.Drawing.Point(14, 403)
        Me.lblLacDetails.Name = "lblLacDetails"
        Me.lblLacDetails.Size = New System.Drawing.Size(37, 13)
        Me.lblLacDetails.TabIndex = 247
        Me.lblLacDetails.Text = "Status"
        '
        'ProgressBarLacDetails
        '
        Me.ProgressBarLacDetails.Location = New System.Drawing.Point(12, 366)
        Me.ProgressBarLacDetails.MarqueeAnimationSpeed = 0
        Me.ProgressBarLacDetails.Name = "ProgressBarLacDetails"
        Me.ProgressBarLacDetails.Size = New System.Drawing.Size(436, 23)
        Me.ProgressBarLacDetails.Step = 1
        Me.ProgressBarLacDetails.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarLacDetails.TabIndex = 246
        '
        'threadRunLacDetails
        '
        Me.threadRunLacDetails.WorkerReportsProgress = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(12, 216)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(437, 82)
        Me.Panel2.TabIndex = 265
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Gainsboro
        Me.Button2.Location = New System.Drawing.Point(341, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(81, 35)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "EVBENOR Billing Summary"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(172, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Invoicing"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 266
        Me.Label3.Text = "* Dates are inclusive"
        '
        'gridInvoices
        '
        Me.gridInvoices.AllowUserToAddRows = False
        Me.gridInvoices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridInvoices.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.gridInvoices.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridInvoices.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridInvoices.Location = New System.Drawing.Point(12, 436)
        Me.gridInvoices.MultiSelect = False
        Me.gridInvoices.Name = "gridInvoices"
        Me.gridInvoices.ReadOnly = True
        Me.gridInvoices.RowHeadersVisible = False
        Me.gridInvoices.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gridInvoices.Size = New System.Drawing.Size(1004, 295)
        Me.gridInvoices.TabIndex = 267
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(696, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(128, 18)
        Me.Label4.TabIndex = 269
        Me.Label4.Text = "Selected Utilities"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(455, 414)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 16)
        Me.Label5.TabIndex = 270
        Me.Label5.Text = "Invoice Reports"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(318, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(100, 18)
        Me.Label6.TabIndex = 272
        Me.Label6.Text = "End Date"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(94, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(99, 18)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "Bell Only Start Date"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbArchivedUtilities
        '
        Me.cbArchivedUtilities.AutoSize = True
        Me.cbArchivedUtilities.Location = New System.Drawing.Point(319, 402)
        Me.cbArchivedUtilities.Name = "cbArchivedUtilities"
        Me.cbArchivedUtilities.Size = New System.Drawing.Size(134, 17)
        Me.cbArchivedUtilities.TabIndex = 274
        Me.cbArchivedUtilities.Text = "Show Archived Utilities"
        Me.cbArchivedUtilities.UseVisualStyleBackColor = True
        '
        'btnInvoice
        '
        Me.btnInvoice.BackColor = System.Drawing.Color.PaleGreen
        Me.btnInvoice.Location = New System.Drawing.Point(847, 395)
        Me.btnInvoice.Name = "btnInvoice"
        Me.btnInvoice.Size = New System.Drawing.Size(81, 35)
        Me.btnInvoice.TabIndex = 277
        Me.btnInvoice.Text = "Invoice Report"
        Me.btnInvoice.UseVisualStyleBackColor = False
        '
        'btnUndoInvoicing
        '
        Me.btnUndoInvoicing.BackColor = System.Drawing.Color.IndianRed
        Me.btnUndoInvoicing.Location = New System.Drawing.Point(934, 395)
        Me.btnUndoInvoicing.Name = "btnUndoInvoicing"
        Me.btnUndoInvoicing.Size = New System.Drawing.Size(81, 35)
        Me.btnUndoInvoicing.TabIndex = 278
        Me.btnUndoInvoicing.Text = "Undo Invoicing"
        Me.btnUndoInvoicing.UseVisualStyleBackColor = False
        '
        'fgLateUtilities
        '
        Me.fgLateUtilities.AllowUserToAddRows = False
        Me.fgLateUtilities.AllowUserToDeleteRows = False
        Me.fgLateUtilities.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgLateUtilities.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.fgLateUtilities.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fgLateUtilities.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Utility})
        Me.fgLateUtilities.Location = New System.Drawing.Point(454, 30)
        Me.fgLateUtilities.Name = "fgLateUtilities"
        Me.fgLateUtilities.ReadOnly = True
        Me.fgLateUtilities.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.fgLateUtilities.Size = New System.Drawing.Size(562, 359)
        Me.fgLateUtilities.TabIndex = 279
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 43
        '
        'Utility
        '
        Me.Utility.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Utility.HeaderText = "Utility"
        Me.Utility.Name = "Utility"
        Me.Utility.ReadOnly = True
        Me.Utility.Width = 57
        '
        'calEndDate
        '
        Me.calEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calEndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calEndDate.Location = New System.Drawing.Point(239, 30)
        Me.calEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calEndDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 183)
        Me.calEndDate.Size = New System.Drawing.Size(210, 168)
        Me.calEndDate.TabIndex = 263
        '
        'calStartDate
        '
        Me.calStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.calStartDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calStartDate.Location = New System.Drawing.Point(12, 30)
        Me.calStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.calStartDate.MinimumSize = New System.Drawing.Size(210, 168)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.SelectedDate = New Date(2014, 12, 16, 9, 30, 25, 237)
        Me.calStartDate.Size = New System.Drawing.Size(210, 168)
        Me.calStartDate.TabIndex = 262
        '
        'frmEVBENORInvoicing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 729)
        Me.Controls.Add(Me.fgLateUtilities)
        Me.Controls.Add(Me.btnUndoInvoicing)
        Me.Controls.Add(Me.btnInvoice)
        Me.Controls.Add(Me.cbArchivedUtilities)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.gridInvoices)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.calEndDate)
        Me.Controls.Add(Me.calStartDate)
        Me.Controls.Add(Me.lblLacDetails)
        Me.Controls.Add(Me.ProgressBarLacDetails)
        Me.Name = "frmEVBENORInvoicing"
        Me.Text = "AlroniaReports"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.gridInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgLateUtilities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLacDetails As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLacDetails As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' ReportProgress throws InvalidOperationException unless WorkerReportsProgress is True, and
    ''' InitializeComponent sets it to True.
    ''' </summary>
    Friend WithEvents threadRunLacDetails As System.ComponentModel.BackgroundWorker
    Friend WithEvents calEndDate As Torrivex.Calendar
    Friend WithEvents calStartDate As Torrivex.Calendar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Set to EditProgrammatically and ReadOnly, so only code can change the cells.
    ''' </summary>
    Friend WithEvents gridInvoices As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Label4, Label6 and Label7 are Public, unlike the other controls, which are Friend.
    ''' </summary>
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbArchivedUtilities As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnInvoice As System.Windows.Forms.Button
    Friend WithEvents btnUndoInvoicing As System.Windows.Forms.Button
    ''' <summary>
    ''' Users can't add or delete rows, and both of its columns are read-only.
    ''' </summary>
    Friend WithEvents fgLateUtilities As System.Windows.Forms.DataGridView
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Utility As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
