<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchDrawings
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchDrawings))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.dgvDocuments = New System.Windows.Forms.DataGridView()
        Me.pbPreview = New System.Windows.Forms.PictureBox()
        Me.btnAddDrawingFromDocument = New System.Windows.Forms.Button()
        Me.cmdViewDoc = New System.Windows.Forms.Button()
        Me.tbRequestNumber = New System.Windows.Forms.TextBox()
        Me.btnRequestSearch = New System.Windows.Forms.Button()
        Me.lblRequestNumber = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnStreetOrHouseSearch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbStreetName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbHouseNumber = New System.Windows.Forms.TextBox()
        Me.dgvTickets = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelAddress = New System.Windows.Forms.Panel()
        CType(Me.dgvDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAddress.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(853, 56)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 13)
        Me.Label24.TabIndex = 263
        Me.Label24.Text = "Document Preview"
        '
        'dgvDocuments
        '
        Me.dgvDocuments.AllowUserToAddRows = False
        Me.dgvDocuments.AllowUserToDeleteRows = False
        Me.dgvDocuments.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvDocuments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDocuments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvDocuments.BackgroundColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocuments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDocuments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocuments.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDocuments.EnableHeadersVisualStyles = False
        Me.dgvDocuments.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvDocuments.Location = New System.Drawing.Point(12, 306)
        Me.dgvDocuments.Name = "dgvDocuments"
        Me.dgvDocuments.RowHeadersVisible = False
        Me.dgvDocuments.RowTemplate.Height = 19
        Me.dgvDocuments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDocuments.ShowCellToolTips = False
        Me.dgvDocuments.Size = New System.Drawing.Size(835, 247)
        Me.dgvDocuments.TabIndex = 266
        '
        'pbPreview
        '
        Me.pbPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPreview.Location = New System.Drawing.Point(853, 72)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(180, 180)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPreview.TabIndex = 267
        Me.pbPreview.TabStop = False
        '
        'btnAddDrawingFromDocument
        '
        Me.btnAddDrawingFromDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDrawingFromDocument.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddDrawingFromDocument.ForeColor = System.Drawing.Color.Black
        Me.btnAddDrawingFromDocument.Image = CType(resources.GetObject("btnAddDrawingFromDocument.Image"), System.Drawing.Image)
        Me.btnAddDrawingFromDocument.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddDrawingFromDocument.Location = New System.Drawing.Point(853, 306)
        Me.btnAddDrawingFromDocument.Name = "btnAddDrawingFromDocument"
        Me.btnAddDrawingFromDocument.Size = New System.Drawing.Size(42, 42)
        Me.btnAddDrawingFromDocument.TabIndex = 265
        Me.ToolTip1.SetToolTip(Me.btnAddDrawingFromDocument, "Add Drawing To Locate")
        '
        'cmdViewDoc
        '
        Me.cmdViewDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewDoc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdViewDoc.ForeColor = System.Drawing.Color.Black
        Me.cmdViewDoc.Image = CType(resources.GetObject("cmdViewDoc.Image"), System.Drawing.Image)
        Me.cmdViewDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdViewDoc.Location = New System.Drawing.Point(853, 258)
        Me.cmdViewDoc.Name = "cmdViewDoc"
        Me.cmdViewDoc.Size = New System.Drawing.Size(42, 42)
        Me.cmdViewDoc.TabIndex = 264
        Me.ToolTip1.SetToolTip(Me.cmdViewDoc, "View Document")
        '
        'tbRequestNumber
        '
        Me.tbRequestNumber.Location = New System.Drawing.Point(12, 36)
        Me.tbRequestNumber.Name = "tbRequestNumber"
        Me.tbRequestNumber.Size = New System.Drawing.Size(137, 20)
        Me.tbRequestNumber.TabIndex = 268
        '
        'btnRequestSearch
        '
        Me.btnRequestSearch.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRequestSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRequestSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRequestSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRequestSearch.Image = CType(resources.GetObject("btnRequestSearch.Image"), System.Drawing.Image)
        Me.btnRequestSearch.Location = New System.Drawing.Point(155, 14)
        Me.btnRequestSearch.Name = "btnRequestSearch"
        Me.btnRequestSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRequestSearch.Size = New System.Drawing.Size(42, 42)
        Me.btnRequestSearch.TabIndex = 270
        Me.ToolTip1.SetToolTip(Me.btnRequestSearch, "Search Documents by Request Number")
        Me.btnRequestSearch.UseVisualStyleBackColor = False
        '
        'lblRequestNumber
        '
        Me.lblRequestNumber.AutoSize = True
        Me.lblRequestNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRequestNumber.Location = New System.Drawing.Point(12, 14)
        Me.lblRequestNumber.Name = "lblRequestNumber"
        Me.lblRequestNumber.Size = New System.Drawing.Size(87, 13)
        Me.lblRequestNumber.TabIndex = 271
        Me.lblRequestNumber.Text = "Request Number"
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = Global.Torrivex.My.Resources.Resources._exit
        Me.cmdExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExit.Location = New System.Drawing.Point(991, 511)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(42, 42)
        Me.cmdExit.TabIndex = 272
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Return to Ticket Details")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'btnStreetOrHouseSearch
        '
        Me.btnStreetOrHouseSearch.BackColor = System.Drawing.Color.Gainsboro
        Me.btnStreetOrHouseSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStreetOrHouseSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStreetOrHouseSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStreetOrHouseSearch.Image = CType(resources.GetObject("btnStreetOrHouseSearch.Image"), System.Drawing.Image)
        Me.btnStreetOrHouseSearch.Location = New System.Drawing.Point(235, 15)
        Me.btnStreetOrHouseSearch.Name = "btnStreetOrHouseSearch"
        Me.btnStreetOrHouseSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStreetOrHouseSearch.Size = New System.Drawing.Size(42, 42)
        Me.btnStreetOrHouseSearch.TabIndex = 277
        Me.ToolTip1.SetToolTip(Me.btnStreetOrHouseSearch, "Search Documents by Request Number")
        Me.btnStreetOrHouseSearch.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(22, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 278
        Me.Label2.Text = "Street Name"
        '
        'tbStreetName
        '
        Me.tbStreetName.Location = New System.Drawing.Point(94, 15)
        Me.tbStreetName.Name = "tbStreetName"
        Me.tbStreetName.Size = New System.Drawing.Size(137, 20)
        Me.tbStreetName.TabIndex = 276
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(10, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 280
        Me.Label3.Text = "House Number"
        '
        'tbHouseNumber
        '
        Me.tbHouseNumber.Location = New System.Drawing.Point(94, 37)
        Me.tbHouseNumber.Name = "tbHouseNumber"
        Me.tbHouseNumber.Size = New System.Drawing.Size(137, 20)
        Me.tbHouseNumber.TabIndex = 279
        '
        'dgvTickets
        '
        Me.dgvTickets.AllowUserToAddRows = False
        Me.dgvTickets.AllowUserToDeleteRows = False
        Me.dgvTickets.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvTickets.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTickets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTickets.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvTickets.BackgroundColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTickets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvTickets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTickets.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvTickets.EnableHeadersVisualStyles = False
        Me.dgvTickets.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvTickets.Location = New System.Drawing.Point(12, 97)
        Me.dgvTickets.Name = "dgvTickets"
        Me.dgvTickets.ReadOnly = True
        Me.dgvTickets.RowHeadersVisible = False
        Me.dgvTickets.RowTemplate.Height = 19
        Me.dgvTickets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTickets.ShowCellToolTips = False
        Me.dgvTickets.Size = New System.Drawing.Size(835, 155)
        Me.dgvTickets.TabIndex = 281
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(12, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 282
        Me.Label1.Text = "Documents List"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(12, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 283
        Me.Label4.Text = "Ticket List"
        '
        'PanelAddress
        '
        Me.PanelAddress.Controls.Add(Me.Label2)
        Me.PanelAddress.Controls.Add(Me.tbStreetName)
        Me.PanelAddress.Controls.Add(Me.btnStreetOrHouseSearch)
        Me.PanelAddress.Controls.Add(Me.tbHouseNumber)
        Me.PanelAddress.Controls.Add(Me.Label3)
        Me.PanelAddress.Location = New System.Drawing.Point(203, 0)
        Me.PanelAddress.Name = "PanelAddress"
        Me.PanelAddress.Size = New System.Drawing.Size(281, 69)
        Me.PanelAddress.TabIndex = 284
        '
        'frmSearchDrawings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1042, 565)
        Me.Controls.Add(Me.PanelAddress)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvTickets)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblRequestNumber)
        Me.Controls.Add(Me.btnRequestSearch)
        Me.Controls.Add(Me.tbRequestNumber)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.dgvDocuments)
        Me.Controls.Add(Me.pbPreview)
        Me.Controls.Add(Me.btnAddDrawingFromDocument)
        Me.Controls.Add(Me.cmdViewDoc)
        Me.Name = "frmSearchDrawings"
        Me.Text = "frmSearchDrawings"
        CType(Me.dgvDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTickets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAddress.ResumeLayout(False)
        Me.PanelAddress.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents dgvDocuments As System.Windows.Forms.DataGridView
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents btnAddDrawingFromDocument As System.Windows.Forms.Button
    Friend WithEvents cmdViewDoc As System.Windows.Forms.Button
    Friend WithEvents tbRequestNumber As System.Windows.Forms.TextBox
    Public WithEvents btnRequestSearch As System.Windows.Forms.Button
    Friend WithEvents lblRequestNumber As System.Windows.Forms.Label
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnStreetOrHouseSearch As System.Windows.Forms.Button
    Friend WithEvents tbStreetName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbHouseNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgvTickets As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanelAddress As System.Windows.Forms.Panel
End Class
