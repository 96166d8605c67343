<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGoodNightReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgvGoodNightRequest = New Torrivex.CustomDataGridView
        Me.SeqNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RequestID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RequestNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StationCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileReceived = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.FileProcessed = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.cmdExit = New System.Windows.Forms.Button
        Me.dgvGoodNightFile = New Torrivex.CustomDataGridView
        Me.Label25 = New System.Windows.Forms.Label
        Me.cbFilterDate = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbFilterStation = New System.Windows.Forms.ComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvGoodNightRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGoodNightFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvGoodNightRequest
        '
        Me.dgvGoodNightRequest.AllowUserToAddRows = False
        Me.dgvGoodNightRequest.AllowUserToDeleteRows = False
        Me.dgvGoodNightRequest.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvGoodNightRequest.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvGoodNightRequest.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvGoodNightRequest.BackgroundColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGoodNightRequest.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvGoodNightRequest.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGoodNightRequest.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SeqNo, Me.RequestID, Me.FileID, Me.RequestNumber, Me.StationCode, Me.FileReceived, Me.FileProcessed})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGoodNightRequest.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvGoodNightRequest.EnableHeadersVisualStyles = False
        Me.dgvGoodNightRequest.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvGoodNightRequest.Location = New System.Drawing.Point(497, 57)
        Me.dgvGoodNightRequest.Name = "dgvGoodNightRequest"
        Me.dgvGoodNightRequest.ReadOnly = True
        Me.dgvGoodNightRequest.RowHeadersVisible = False
        Me.dgvGoodNightRequest.RowTemplate.Height = 19
        Me.dgvGoodNightRequest.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGoodNightRequest.ShowCellToolTips = False
        Me.dgvGoodNightRequest.Size = New System.Drawing.Size(507, 581)
        Me.dgvGoodNightRequest.TabIndex = 262
        '
        'SeqNo
        '
        Me.SeqNo.HeaderText = "SeqNo"
        Me.SeqNo.Name = "SeqNo"
        Me.SeqNo.ReadOnly = True
        Me.SeqNo.Width = 63
        '
        'RequestID
        '
        Me.RequestID.HeaderText = "RequestID"
        Me.RequestID.Name = "RequestID"
        Me.RequestID.ReadOnly = True
        Me.RequestID.Visible = False
        Me.RequestID.Width = 83
        '
        'FileID
        '
        Me.FileID.HeaderText = "FileID"
        Me.FileID.Name = "FileID"
        Me.FileID.ReadOnly = True
        Me.FileID.Visible = False
        Me.FileID.Width = 59
        '
        'RequestNumber
        '
        Me.RequestNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RequestNumber.HeaderText = "RequestNumber"
        Me.RequestNumber.Name = "RequestNumber"
        Me.RequestNumber.ReadOnly = True
        '
        'StationCode
        '
        Me.StationCode.HeaderText = "Station"
        Me.StationCode.Name = "StationCode"
        Me.StationCode.ReadOnly = True
        Me.StationCode.Width = 66
        '
        'FileReceived
        '
        Me.FileReceived.HeaderText = "Received"
        Me.FileReceived.Name = "FileReceived"
        Me.FileReceived.ReadOnly = True
        Me.FileReceived.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FileReceived.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FileReceived.Width = 76
        '
        'FileProcessed
        '
        Me.FileProcessed.HeaderText = "Processed"
        Me.FileProcessed.Name = "FileProcessed"
        Me.FileProcessed.ReadOnly = True
        Me.FileProcessed.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FileProcessed.Width = 81
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = My.Resources._exit
        Me.cmdExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExit.Location = New System.Drawing.Point(962, 644)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 263
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Exit Goodnight Reports")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'dgvGoodNightFile
        '
        Me.dgvGoodNightFile.AllowUserToAddRows = False
        Me.dgvGoodNightFile.AllowUserToDeleteRows = False
        Me.dgvGoodNightFile.AllowUserToResizeRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvGoodNightFile.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvGoodNightFile.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvGoodNightFile.BackgroundColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGoodNightFile.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvGoodNightFile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGoodNightFile.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgvGoodNightFile.EnableHeadersVisualStyles = False
        Me.dgvGoodNightFile.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvGoodNightFile.Location = New System.Drawing.Point(12, 57)
        Me.dgvGoodNightFile.Name = "dgvGoodNightFile"
        Me.dgvGoodNightFile.ReadOnly = True
        Me.dgvGoodNightFile.RowHeadersVisible = False
        Me.dgvGoodNightFile.RowTemplate.Height = 19
        Me.dgvGoodNightFile.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGoodNightFile.ShowCellToolTips = False
        Me.dgvGoodNightFile.Size = New System.Drawing.Size(449, 581)
        Me.dgvGoodNightFile.TabIndex = 264
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(12, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(83, 13)
        Me.Label25.TabIndex = 266
        Me.Label25.Text = "Filter by Date"
        '
        'cbFilterDate
        '
        Me.cbFilterDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbFilterDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbFilterDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilterDate.FormattingEnabled = True
        Me.cbFilterDate.Items.AddRange(New Object() {"Yesterday", "This Week Only", "This Month Only", "All GoodNight Files"})
        Me.cbFilterDate.Location = New System.Drawing.Point(12, 30)
        Me.cbFilterDate.Name = "cbFilterDate"
        Me.cbFilterDate.Size = New System.Drawing.Size(160, 21)
        Me.cbFilterDate.TabIndex = 265
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(301, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 268
        Me.Label1.Text = "Filter by Station Code"
        '
        'cbFilterStation
        '
        Me.cbFilterStation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbFilterStation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbFilterStation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilterStation.FormattingEnabled = True
        Me.cbFilterStation.Location = New System.Drawing.Point(301, 30)
        Me.cbFilterStation.Name = "cbFilterStation"
        Me.cbFilterStation.Size = New System.Drawing.Size(160, 21)
        Me.cbFilterStation.TabIndex = 267
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'frmGoodNightReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 698)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbFilterStation)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.cbFilterDate)
        Me.Controls.Add(Me.dgvGoodNightFile)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.dgvGoodNightRequest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmGoodNightReports"
        Me.Text = "frmGoodNightReports"
        CType(Me.dgvGoodNightRequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGoodNightFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvGoodNightRequest As Torrivex.CustomDataGridView
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents dgvGoodNightFile As Torrivex.CustomDataGridView
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cbFilterDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbFilterStation As System.Windows.Forms.ComboBox
    Friend WithEvents SeqNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RequestID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RequestNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StationCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileReceived As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FileProcessed As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
