Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompletions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnAddDrawingFromDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDrawingFromDocument.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddDrawingFromDocument.ForeColor = System.Drawing.Color.Black
        Me.btnAddDrawingFromDocument.Image = CType(resources.GetObject("btnAddDrawingFromDocument.Image"), System.Drawing.Image)
        Me.btnAddDrawingFromDocument.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddDrawingFromDocument.Location = New System.Drawing.Point(631, 341)
        Me.btnAddDrawingFromDocument.Name = "btnAddDrawingFromDocument"
        Me.btnAddDrawingFromDocument.Size = New System.Drawing.Size(42, 42)
        Me.btnAddDrawingFromDocument.TabIndex = 255
        Me.btnAddDrawingFromDocument.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.btnAddDrawingFromDocument, "Add Drawing as Auxiliary")
        Me.btnAddDrawingFromDocument.Visible = False
        '
        'btnAddNonFaxDocument
        '
        Me.btnAddNonFaxDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNonFaxDocument.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddNonFaxDocument.ForeColor = System.Drawing.Color.Black
        Me.btnAddNonFaxDocument.Image = My.Resources.Resources.addOther
        Me.btnAddNonFaxDocument.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddNonFaxDocument.Location = New System.Drawing.Point(631, 23)
        Me.btnAddNonFaxDocument.Name = "btnAddNonFaxDocument"
        Me.btnAddNonFaxDocument.Size = New System.Drawing.Size(42, 42)
        Me.btnAddNonFaxDocument.TabIndex = 249
        Me.ToolTip1.SetToolTip(Me.btnAddNonFaxDocument, "Attach Non Fax Document")
        '
        'cmdViewDoc
        '
        Me.cmdViewDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewDoc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdViewDoc.ForeColor = System.Drawing.Color.Black
        Me.cmdViewDoc.Image = CType(resources.GetObject("cmdViewDoc.Image"), System.Drawing.Image)
        Me.cmdViewDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdViewDoc.Location = New System.Drawing.Point(631, 119)
        Me.cmdViewDoc.Name = "cmdViewDoc"
        Me.cmdViewDoc.Size = New System.Drawing.Size(42, 42)
        Me.cmdViewDoc.TabIndex = 218
        Me.ToolTip1.SetToolTip(Me.cmdViewDoc, "View Document")
        '
        'cmdAddDoc
        '
        Me.cmdAddDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddDoc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdAddDoc.ForeColor = System.Drawing.Color.Black
        Me.cmdAddDoc.Image = CType(resources.GetObject("cmdAddDoc.Image"), System.Drawing.Image)
        Me.cmdAddDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAddDoc.Location = New System.Drawing.Point(631, 167)
        Me.cmdAddDoc.Name = "cmdAddDoc"
        Me.cmdAddDoc.Size = New System.Drawing.Size(42, 42)
        Me.cmdAddDoc.TabIndex = 215
        Me.ToolTip1.SetToolTip(Me.cmdAddDoc, "Attach Locate Form")
        '
        'cmdRemoveDoc
        '
        Me.cmdRemoveDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveDoc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveDoc.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveDoc.Image = CType(resources.GetObject("cmdRemoveDoc.Image"), System.Drawing.Image)
        Me.cmdRemoveDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdRemoveDoc.Location = New System.Drawing.Point(631, 71)
        Me.cmdRemoveDoc.Name = "cmdRemoveDoc"
        Me.cmdRemoveDoc.Size = New System.Drawing.Size(42, 42)
        Me.cmdRemoveDoc.TabIndex = 216
        Me.ToolTip1.SetToolTip(Me.cmdRemoveDoc, "Remove Documentation From Locate")
        '
        'btnAddCustomAutolog
        '
        Me.btnAddCustomAutolog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddCustomAutolog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddCustomAutolog.ForeColor = System.Drawing.Color.Black
        Me.btnAddCustomAutolog.Image = CType(resources.GetObject("btnAddCustomAutolog.Image"), System.Drawing.Image)
        Me.btnAddCustomAutolog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddCustomAutolog.Location = New System.Drawing.Point(792, 494)
        Me.btnAddCustomAutolog.Name = "btnAddCustomAutolog"
        Me.btnAddCustomAutolog.Size = New System.Drawing.Size(42, 42)
        Me.btnAddCustomAutolog.TabIndex = 256
        Me.ToolTip1.SetToolTip(Me.btnAddCustomAutolog, "Add Custom Autolog Entry")
        '
        'btnPrintAutolog
        '
        Me.btnPrintAutolog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintAutolog.BackColor = System.Drawing.Color.Gainsboro
        Me.btnPrintAutolog.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintAutolog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPrintAutolog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintAutolog.Image = CType(resources.GetObject("btnPrintAutolog.Image"), System.Drawing.Image)
        Me.btnPrintAutolog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintAutolog.Location = New System.Drawing.Point(838, 495)
        Me.btnPrintAutolog.Name = "btnPrintAutolog"
        Me.btnPrintAutolog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintAutolog.Size = New System.Drawing.Size(42, 42)
        Me.btnPrintAutolog.TabIndex = 170
        Me.btnPrintAutolog.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnPrintAutolog, "Print")
        Me.btnPrintAutolog.UseVisualStyleBackColor = False
        '
        'btnAddOOC
        '
        Me.btnAddOOC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddOOC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddOOC.ForeColor = System.Drawing.Color.Black
        Me.btnAddOOC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddOOC.Location = New System.Drawing.Point(176, 108)
        Me.btnAddOOC.Name = "btnAddOOC"
        Me.btnAddOOC.Size = New System.Drawing.Size(70, 42)
        Me.btnAddOOC.TabIndex = 255
        Me.btnAddOOC.Text = "Add OOC"
        Me.ToolTip1.SetToolTip(Me.btnAddOOC, "Send the OOC information to the listed address")
        '
        'btnTakePicture
        '
        Me.btnTakePicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTakePicture.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnTakePicture.ForeColor = System.Drawing.Color.Black
        Me.btnTakePicture.Image = My.Resources.Resources.cameraImage
        Me.btnTakePicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTakePicture.Location = New System.Drawing.Point(686, 341)
        Me.btnTakePicture.Name = "btnTakePicture"
        Me.btnTakePicture.Size = New System.Drawing.Size(42, 42)
        Me.btnTakePicture.TabIndex = 265
        Me.ToolTip1.SetToolTip(Me.btnTakePicture, "Take Picture")
        Me.btnTakePicture.Visible = False
        '
        'btnAddInternal
        '
        Me.btnAddInternal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddInternal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAddInternal.ForeColor = System.Drawing.Color.Black
        Me.btnAddInternal.Image = CType(resources.GetObject("btnAddInternal.Image"), System.Drawing.Image)
        Me.btnAddInternal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddInternal.Location = New System.Drawing.Point(838, 341)
        Me.btnAddInternal.Name = "btnAddInternal"
        Me.btnAddInternal.Size = New System.Drawing.Size(42, 42)
        Me.btnAddInternal.TabIndex = 266
        Me.btnAddInternal.Tag = "13"
        Me.ToolTip1.SetToolTip(Me.btnAddInternal, "Add Drawing as Internal")
        Me.btnAddInternal.Visible = False
        '
        'btnSendToLSP
        '
        Me.btnSendToLSP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSendToLSP.ForeColor = System.Drawing.Color.Black
        Me.btnSendToLSP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSendToLSP.Location = New System.Drawing.Point(232, 170)
        Me.btnSendToLSP.Name = "btnSendToLSP"
        Me.btnSendToLSP.Size = New System.Drawing.Size(77, 42)
        Me.btnSendToLSP.TabIndex = 2003
        Me.btnSendToLSP.Text = "TO LSP"
        Me.ToolTip1.SetToolTip(Me.btnSendToLSP, "Send To LSP")
        Me.btnSendToLSP.Visible = False
        '
        'tpAutologNew
        '
        Me.tpAutologNew.Controls.Add(Me.gbAutologFilters)
        Me.tpAutologNew.Controls.Add(Me.lblCustomAutolog)
        Me.tpAutologNew.Controls.Add(Me.tbCustomAutolog)
        Me.tpAutologNew.Controls.Add(Me.btnAddCustomAutolog)
        Me.tpAutologNew.Controls.Add(Me.btnPrintAutolog)
        Me.tpAutologNew.Controls.Add(Me.dgvAutolog)
        Me.tpAutologNew.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpAutologNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpAutologNew.Location = New System.Drawing.Point(4, 23)
        Me.tpAutologNew.Name = "tpAutologNew"
        Me.tpAutologNew.Size = New System.Drawing.Size(887, 542)
        Me.tpAutologNew.TabIndex = 7
        Me.tpAutologNew.Text = "Autolog"
        Me.tpAutologNew.UseVisualStyleBackColor = True
        '
        'gbAutologFilters
        '
        Me.gbAutologFilters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbAutologFilters.Controls.Add(Me.cbAutologFilterTicketProtection)
        Me.gbAutologFilters.Controls.Add(Me.cbAutologFilterDownUps)
        Me.gbAutologFilters.Controls.Add(Me.cbAutologFilterExamines)
        Me.gbAutologFilters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbAutologFilters.Location = New System.Drawing.Point(4, 487)
        Me.gbAutologFilters.Name = "gbAutologFilters"
        Me.gbAutologFilters.Size = New System.Drawing.Size(327, 59)
        Me.gbAutologFilters.TabIndex = 259
        Me.gbAutologFilters.TabStop = False
        Me.gbAutologFilters.Text = "Autolog Filters"
        Me.gbAutologFilters.Visible = False
        '
        'cbAutologFilterTicketProtection
        '
        Me.cbAutologFilterTicketProtection.AutoSize = True
        Me.cbAutologFilterTicketProtection.Checked = True
        Me.cbAutologFilterTicketProtection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutologFilterTicketProtection.Location = New System.Drawing.Point(173, 16)
        Me.cbAutologFilterTicketProtection.Name = "cbAutologFilterTicketProtection"
        Me.cbAutologFilterTicketProtection.Size = New System.Drawing.Size(130, 17)
        Me.cbAutologFilterTicketProtection.TabIndex = 2
        Me.cbAutologFilterTicketProtection.Text = "Hide Ticket Protection"
        Me.cbAutologFilterTicketProtection.UseVisualStyleBackColor = True
        '
        'cbAutologFilterDownUps
        '
        Me.cbAutologFilterDownUps.AutoSize = True
        Me.cbAutologFilterDownUps.Checked = True
        Me.cbAutologFilterDownUps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutologFilterDownUps.Location = New System.Drawing.Point(6, 38)
        Me.cbAutologFilterDownUps.Name = "cbAutologFilterDownUps"
        Me.cbAutologFilterDownUps.Size = New System.Drawing.Size(134, 17)
        Me.cbAutologFilterDownUps.TabIndex = 1
        Me.cbAutologFilterDownUps.Text = "Hide Download/Upload"
        Me.cbAutologFilterDownUps.UseVisualStyleBackColor = True
        '
        'cbAutologFilterExamines
        '
        Me.cbAutologFilterExamines.AutoSize = True
        Me.cbAutologFilterExamines.Checked = True
        Me.cbAutologFilterExamines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutologFilterExamines.Location = New System.Drawing.Point(6, 16)
        Me.cbAutologFilterExamines.Name = "cbAutologFilterExamines"
        Me.cbAutologFilterExamines.Size = New System.Drawing.Size(127, 17)
        Me.cbAutologFilterExamines.TabIndex = 0
        Me.cbAutologFilterExamines.Text = "Hide Ticket Examined"
        Me.cbAutologFilterExamines.UseVisualStyleBackColor = True
        '
        'lblCustomAutolog
        '
        Me.lblCustomAutolog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCustomAutolog.AutoSize = True
        Me.lblCustomAutolog.Location = New System.Drawing.Point(371, 498)
        Me.lblCustomAutolog.Name = "lblCustomAutolog"
        Me.lblCustomAutolog.Size = New System.Drawing.Size(99, 13)
        Me.lblCustomAutolog.TabIndex = 258
        Me.lblCustomAutolog.Text = "Add Autolog Entry:"
        '
        'tbCustomAutolog
        '
        Me.tbCustomAutolog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCustomAutolog.Location = New System.Drawing.Point(476, 494)
        Me.tbCustomAutolog.Multiline = True
        Me.tbCustomAutolog.Name = "tbCustomAutolog"
        Me.tbCustomAutolog.Size = New System.Drawing.Size(310, 42)
        Me.tbCustomAutolog.TabIndex = 257
        '
        'dgvAutolog
        '
        Me.dgvAutolog.AllowUserToAddRows = False
        Me.dgvAutolog.AllowUserToDeleteRows = False
        Me.dgvAutolog.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvAutolog.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAutolog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAutolog.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvAutolog.BackgroundColor = System.Drawing.Color.GhostWhite
        Me.dgvAutolog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAutolog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAutolog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAutolog.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAutolog.EnableHeadersVisualStyles = False
        Me.dgvAutolog.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvAutolog.Location = New System.Drawing.Point(4, 7)
        Me.dgvAutolog.MultiSelect = False
        Me.dgvAutolog.Name = "dgvAutolog"
        Me.dgvAutolog.ReadOnly = True
        Me.dgvAutolog.RowHeadersVisible = False
        Me.dgvAutolog.RowTemplate.Height = 19
        Me.dgvAutolog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAutolog.ShowCellToolTips = False
        Me.dgvAutolog.Size = New System.Drawing.Size(876, 481)
        Me.dgvAutolog.TabIndex = 260
        '
        'tpSupplementalDocuments
        '
        Me.tpSupplementalDocuments.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tpSupplementalDocuments.Controls.Add(Me.ShowHiddenDocs)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnAddInternal)
        Me.tpSupplementalDocuments.Controls.Add(Me.Panel1)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnTakePicture)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnSearchDrawings)
        Me.tpSupplementalDocuments.Controls.Add(Me.Label24)
        Me.tpSupplementalDocuments.Controls.Add(Me.dgvDocuments)
        Me.tpSupplementalDocuments.Controls.Add(Me.panDocumentType)
        Me.tpSupplementalDocuments.Controls.Add(Me.lblCompletions_Docs_SupplementalDocs)
        Me.tpSupplementalDocuments.Controls.Add(Me.pbPreview)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnPrintPDFs)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnAddDrawingFromDocument)
        Me.tpSupplementalDocuments.Controls.Add(Me.btnAddNonFaxDocument)
        Me.tpSupplementalDocuments.Controls.Add(Me.cmdViewDoc)
        Me.tpSupplementalDocuments.Controls.Add(Me.cmdAddDoc)
        Me.tpSupplementalDocuments.Controls.Add(Me.cmdRemoveDoc)
        Me.tpSupplementalDocuments.Controls.Add(Me.Panel2)
        Me.tpSupplementalDocuments.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpSupplementalDocuments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpSupplementalDocuments.Location = New System.Drawing.Point(4, 23)
        Me.tpSupplementalDocuments.Name = "tpSupplementalDocuments"
        Me.tpSupplementalDocuments.Size = New System.Drawing.Size(887, 542)
        Me.tpSupplementalDocuments.TabIndex = 3
        Me.tpSupplementalDocuments.Text = "Documentation"
        Me.tpSupplementalDocuments.UseVisualStyleBackColor = True
        '
        'ShowHiddenDocs
        '
        Me.ShowHiddenDocs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShowHiddenDocs.AutoSize = True
        Me.ShowHiddenDocs.Location = New System.Drawing.Point(8, 522)
        Me.ShowHiddenDocs.Name = "ShowHiddenDocs"
        Me.ShowHiddenDocs.Size = New System.Drawing.Size(112, 17)
        Me.ShowHiddenDocs.TabIndex = 267
        Me.ShowHiddenDocs.Text = "Show Hidden Files"
        Me.ShowHiddenDocs.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btnAddOOC)
        Me.Panel1.Controls.Add(Me.tbNewFaxOrEmail)
        Me.Panel1.Controls.Add(Me.rbNewEmail)
        Me.Panel1.Controls.Add(Me.rbOldEmail)
        Me.Panel1.Controls.Add(Me.btnAddEmail)
        Me.Panel1.Controls.Add(Me.btnAddFax)
        Me.Panel1.Location = New System.Drawing.Point(629, 386)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(249, 153)
        Me.Panel1.TabIndex = 253
        Me.Panel1.Visible = False
        '
        'tbNewFaxOrEmail
        '
        Me.tbNewFaxOrEmail.Enabled = False
        Me.tbNewFaxOrEmail.Location = New System.Drawing.Point(22, 65)
        Me.tbNewFaxOrEmail.Name = "tbNewFaxOrEmail"
        Me.tbNewFaxOrEmail.Size = New System.Drawing.Size(207, 20)
        Me.tbNewFaxOrEmail.TabIndex = 254
        '
        'rbNewEmail
        '
        Me.rbNewEmail.AutoSize = True
        Me.rbNewEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbNewEmail.Location = New System.Drawing.Point(4, 41)
        Me.rbNewEmail.Name = "rbNewEmail"
        Me.rbNewEmail.Size = New System.Drawing.Size(115, 17)
        Me.rbNewEmail.TabIndex = 253
        Me.rbNewEmail.Text = "Use new Fax/Email"
        Me.rbNewEmail.UseVisualStyleBackColor = True
        '
        'rbOldEmail
        '
        Me.rbOldEmail.AutoSize = True
        Me.rbOldEmail.Checked = True
        Me.rbOldEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbOldEmail.Location = New System.Drawing.Point(4, 16)
        Me.rbOldEmail.Name = "rbOldEmail"
        Me.rbOldEmail.Size = New System.Drawing.Size(130, 17)
        Me.rbOldEmail.TabIndex = 252
        Me.rbOldEmail.TabStop = True
        Me.rbOldEmail.Text = "Use current Fax/Email"
        Me.rbOldEmail.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(683, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(96, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Document Preview"
        '
        'dgvDocuments
        '
        Me.dgvDocuments.AllowUserToAddRows = False
        Me.dgvDocuments.AllowUserToDeleteRows = False
        Me.dgvDocuments.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(185, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvDocuments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDocuments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvDocuments.BackgroundColor = System.Drawing.Color.GhostWhite
        Me.dgvDocuments.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocuments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDocuments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocuments.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDocuments.EnableHeadersVisualStyles = False
        Me.dgvDocuments.GridColor = System.Drawing.Color.WhiteSmoke
        Me.dgvDocuments.Location = New System.Drawing.Point(8, 23)
        Me.dgvDocuments.Name = "dgvDocuments"
        Me.dgvDocuments.RowHeadersVisible = False
        Me.dgvDocuments.RowTemplate.Height = 19
        Me.dgvDocuments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDocuments.ShowCellToolTips = False
        Me.dgvDocuments.Size = New System.Drawing.Size(617, 493)
        Me.dgvDocuments.TabIndex = 261
        '
        'panDocumentType
        '
        Me.panDocumentType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panDocumentType.Controls.Add(Me.lblDocumentType)
        Me.panDocumentType.Controls.Add(Me.cbDocumentType)
        Me.panDocumentType.Location = New System.Drawing.Point(680, 222)
        Me.panDocumentType.Name = "panDocumentType"
        Me.panDocumentType.Size = New System.Drawing.Size(180, 68)
        Me.panDocumentType.TabIndex = 254
        Me.panDocumentType.Visible = False
        '
        'lblDocumentType
        '
        Me.lblDocumentType.AutoSize = True
        Me.lblDocumentType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDocumentType.Location = New System.Drawing.Point(3, 13)
        Me.lblDocumentType.Name = "lblDocumentType"
        Me.lblDocumentType.Size = New System.Drawing.Size(119, 13)
        Me.lblDocumentType.TabIndex = 1
        Me.lblDocumentType.Text = "Send this Document to:"
        '
        'cbDocumentType
        '
        Me.cbDocumentType.FormattingEnabled = True
        Me.cbDocumentType.Location = New System.Drawing.Point(6, 30)
        Me.cbDocumentType.Name = "cbDocumentType"
        Me.cbDocumentType.Size = New System.Drawing.Size(164, 21)
        Me.cbDocumentType.TabIndex = 0
        '
        'lblCompletions_Docs_SupplementalDocs
        '
        Me.lblCompletions_Docs_SupplementalDocs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCompletions_Docs_SupplementalDocs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblCompletions_Docs_SupplementalDocs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompletions_Docs_SupplementalDocs.Location = New System.Drawing.Point(8, 8)
        Me.lblCompletions_Docs_SupplementalDocs.Name = "lblCompletions_Docs_SupplementalDocs"
        Me.lblCompletions_Docs_SupplementalDocs.Size = New System.Drawing.Size(334, 16)
        Me.lblCompletions_Docs_SupplementalDocs.TabIndex = 4
        Me.lblCompletions_Docs_SupplementalDocs.Text = "Supplemental Documents"
        '
        'pbPreview
        '
        Me.pbPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPreview.Location = New System.Drawing.Point(680, 23)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(180, 180)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPreview.TabIndex = 262
        Me.pbPreview.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblResendFaxEmail)
        Me.Panel2.Controls.Add(Me.btnResendAgain)
        Me.Panel2.Location = New System.Drawing.Point(631, 386)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(249, 153)
        Me.Panel2.TabIndex = 257
        Me.Panel2.Visible = False
        '
        'lblResendFaxEmail
        '
        Me.lblResendFaxEmail.AutoSize = True
        Me.lblResendFaxEmail.Location = New System.Drawing.Point(28, 36)
        Me.lblResendFaxEmail.Name = "lblResendFaxEmail"
        Me.lblResendFaxEmail.Size = New System.Drawing.Size(197, 26)
        Me.lblResendFaxEmail.TabIndex = 252
        Me.lblResendFaxEmail.Text = "You have re-sent this locate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To resend again, Click the" & _
            " button below"
        Me.lblResendFaxEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpAuxilaryDrawings
        '
        Me.tpAuxilaryDrawings.Controls.Add(Me.CrystalReportViewer1)
        Me.tpAuxilaryDrawings.Location = New System.Drawing.Point(4, 23)
        Me.tpAuxilaryDrawings.Name = "tpAuxilaryDrawings"
        Me.tpAuxilaryDrawings.Size = New System.Drawing.Size(887, 542)
        Me.tpAuxilaryDrawings.TabIndex = 5
        Me.tpAuxilaryDrawings.Text = "Auxiliary Preview"
        Me.tpAuxilaryDrawings.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.DisplayStatusBar = False
        Me.CrystalReportViewer1.DisplayToolbar = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(887, 537)
        Me.CrystalReportViewer1.TabIndex = 1
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'tpPrimaryDrawings
        '
        Me.tpPrimaryDrawings.Controls.Add(Me.PrimaryReportViewer)
        Me.tpPrimaryDrawings.Location = New System.Drawing.Point(4, 23)
        Me.tpPrimaryDrawings.Name = "tpPrimaryDrawings"
        Me.tpPrimaryDrawings.Size = New System.Drawing.Size(887, 542)
        Me.tpPrimaryDrawings.TabIndex = 4
        Me.tpPrimaryDrawings.Text = "Primary Preview"
        Me.tpPrimaryDrawings.UseVisualStyleBackColor = True
        '
        'PrimaryReportViewer
        '
        Me.PrimaryReportViewer.ActiveViewIndex = -1
        Me.PrimaryReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrimaryReportViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrimaryReportViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrimaryReportViewer.DisplayStatusBar = False
        Me.PrimaryReportViewer.DisplayToolbar = False
        Me.PrimaryReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.PrimaryReportViewer.Name = "PrimaryReportViewer"
        Me.PrimaryReportViewer.SelectionFormula = ""
        Me.PrimaryReportViewer.Size = New System.Drawing.Size(887, 535)
        Me.PrimaryReportViewer.TabIndex = 1
        Me.PrimaryReportViewer.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        Me.PrimaryReportViewer.ViewTimeSelectionFormula = ""
        '
        'tpCompletionDetails
        '
        Me.tpCompletionDetails.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tpCompletionDetails.Controls.Add(Me.dgvPrimaryDetails)
        Me.tpCompletionDetails.Controls.Add(Me.gbAdditionalInformation)
        Me.tpCompletionDetails.Controls.Add(Me.lblEVBENORCompletionDetails)
        Me.tpCompletionDetails.Controls.Add(Me.Label17)
        Me.tpCompletionDetails.Controls.Add(Me.gBoxPrimary)
        Me.tpCompletionDetails.Controls.Add(Me.dgvCommonDetails)
        Me.tpCompletionDetails.Controls.Add(Me.lblCompletions_Details_GeneralDetails)
        Me.tpCompletionDetails.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tpCompletionDetails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tpCompletionDetails.Location = New System.Drawing.Point(4, 23)
        Me.tpCompletionDetails.Name = "tpCompletionDetails"
        Me.tpCompletionDetails.Size = New System.Drawing.Size(887, 542)
        Me.tpCompletionDetails.TabIndex = 2
        Me.tpCompletionDetails.Text = "Completion Details"
        Me.tpCompletionDetails.UseVisualStyleBackColor = True
        '
        'dgvPrimaryDetails
        '
        Me.dgvPrimaryDetails.AllowUserToAddRows = False
        Me.dgvPrimaryDetails.AllowUserToDeleteRows = False
        Me.dgvPrimaryDetails.AllowUserToResizeColumns = False
        Me.dgvPrimaryDetails.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvPrimaryDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPrimaryDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPrimaryDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvPrimaryDetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvPrimaryDetails.BackgroundColor = System.Drawing.Color.GhostWhite
        Me.dgvPrimaryDetails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPrimaryDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPrimaryDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrimaryDetails.ColumnHeadersVisible = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrimaryDetails.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvPrimaryDetails.EnableHeadersVisualStyles = False
        Me.dgvPrimaryDetails.GridColor = System.Drawing.Color.WhiteSmoke
        Me.dgvPrimaryDetails.Location = New System.Drawing.Point(362, 22)
        Me.dgvPrimaryDetails.MultiSelect = False
        Me.dgvPrimaryDetails.Name = "dgvPrimaryDetails"
        Me.dgvPrimaryDetails.RowHeadersVisible = False
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrimaryDetails.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvPrimaryDetails.RowTemplate.Height = 19
        Me.dgvPrimaryDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvPrimaryDetails.ShowCellToolTips = False
        Me.dgvPrimaryDetails.Size = New System.Drawing.Size(286, 335)
        Me.dgvPrimaryDetails.TabIndex = 267
        Me.dgvPrimaryDetails.Visible = False
        '
        'gbAdditionalInformation
        '
        Me.gbAdditionalInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAdditionalInformation.BackColor = System.Drawing.Color.Gainsboro
        Me.gbAdditionalInformation.Controls.Add(Me.pnlExtendedInfo)
        Me.gbAdditionalInformation.Controls.Add(Me.DigAreaAlteredCheckbox)
        Me.gbAdditionalInformation.Controls.Add(Me.DigAreaAlteredPerson)
        Me.gbAdditionalInformation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbAdditionalInformation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.gbAdditionalInformation.Location = New System.Drawing.Point(362, 359)
        Me.gbAdditionalInformation.Name = "gbAdditionalInformation"
        Me.gbAdditionalInformation.Size = New System.Drawing.Size(286, 181)
        Me.gbAdditionalInformation.TabIndex = 252
        Me.gbAdditionalInformation.TabStop = False
        Me.gbAdditionalInformation.Text = "Additional Information"
        Me.gbAdditionalInformation.Visible = False
        '
        'pnlExtendedInfo
        '
        Me.pnlExtendedInfo.Controls.Add(Me.Label18)
        Me.pnlExtendedInfo.Controls.Add(Me.AtlasPlates)
        Me.pnlExtendedInfo.Controls.Add(Me.Label19)
        Me.pnlExtendedInfo.Controls.Add(Me.Label20)
        Me.pnlExtendedInfo.Controls.Add(Me.DatapackNum)
        Me.pnlExtendedInfo.Controls.Add(Me.NetworkXNum)
        Me.pnlExtendedInfo.Controls.Add(Me.FieldNotes)
        Me.pnlExtendedInfo.Controls.Add(Me.Label21)
        Me.pnlExtendedInfo.Controls.Add(Me.Other)
        Me.pnlExtendedInfo.Controls.Add(Me.Label22)
        Me.pnlExtendedInfo.Controls.Add(Me.Label23)
        Me.pnlExtendedInfo.Controls.Add(Me.DiameterOfMain)
        Me.pnlExtendedInfo.Location = New System.Drawing.Point(6, 20)
        Me.pnlExtendedInfo.Name = "pnlExtendedInfo"
        Me.pnlExtendedInfo.Size = New System.Drawing.Size(273, 128)
        Me.pnlExtendedInfo.TabIndex = 3
        Me.pnlExtendedInfo.Visible = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(0, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(79, 15)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Atlas Plates:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AtlasPlates
        '
        Me.AtlasPlates.AcceptsReturn = True
        Me.AtlasPlates.BackColor = System.Drawing.SystemColors.Window
        Me.AtlasPlates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtlasPlates.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AtlasPlates.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AtlasPlates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AtlasPlates.Location = New System.Drawing.Point(79, 0)
        Me.AtlasPlates.MaxLength = 50
        Me.AtlasPlates.Name = "AtlasPlates"
        Me.AtlasPlates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AtlasPlates.Size = New System.Drawing.Size(190, 20)
        Me.AtlasPlates.TabIndex = 14
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(-6, 106)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(80, 15)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "NetworkX#:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(137, 106)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(75, 15)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "Datapack #:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DatapackNum
        '
        Me.DatapackNum.AcceptsReturn = True
        Me.DatapackNum.BackColor = System.Drawing.SystemColors.Window
        Me.DatapackNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DatapackNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DatapackNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DatapackNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DatapackNum.Location = New System.Drawing.Point(212, 104)
        Me.DatapackNum.MaxLength = 20
        Me.DatapackNum.Name = "DatapackNum"
        Me.DatapackNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DatapackNum.Size = New System.Drawing.Size(57, 20)
        Me.DatapackNum.TabIndex = 25
        '
        'NetworkXNum
        '
        Me.NetworkXNum.AcceptsReturn = True
        Me.NetworkXNum.BackColor = System.Drawing.SystemColors.Window
        Me.NetworkXNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NetworkXNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NetworkXNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NetworkXNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NetworkXNum.Location = New System.Drawing.Point(79, 104)
        Me.NetworkXNum.MaxLength = 20
        Me.NetworkXNum.Name = "NetworkXNum"
        Me.NetworkXNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NetworkXNum.Size = New System.Drawing.Size(57, 20)
        Me.NetworkXNum.TabIndex = 23
        '
        'FieldNotes
        '
        Me.FieldNotes.AcceptsReturn = True
        Me.FieldNotes.BackColor = System.Drawing.SystemColors.Window
        Me.FieldNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FieldNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FieldNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FieldNotes.Location = New System.Drawing.Point(80, 26)
        Me.FieldNotes.MaxLength = 35
        Me.FieldNotes.Name = "FieldNotes"
        Me.FieldNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FieldNotes.Size = New System.Drawing.Size(190, 20)
        Me.FieldNotes.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(0, 28)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(123, 15)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Field Notes:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Other
        '
        Me.Other.AcceptsReturn = True
        Me.Other.BackColor = System.Drawing.SystemColors.Window
        Me.Other.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Other.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Other.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Other.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Other.Location = New System.Drawing.Point(80, 52)
        Me.Other.MaxLength = 35
        Me.Other.Name = "Other"
        Me.Other.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Other.Size = New System.Drawing.Size(190, 20)
        Me.Other.TabIndex = 18
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(29, 54)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(56, 15)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Other:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(17, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(57, 32)
        Me.Label23.TabIndex = 21
        Me.Label23.Text = "Diameter of Main:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DiameterOfMain
        '
        Me.DiameterOfMain.AcceptsReturn = True
        Me.DiameterOfMain.BackColor = System.Drawing.SystemColors.Window
        Me.DiameterOfMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DiameterOfMain.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DiameterOfMain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DiameterOfMain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DiameterOfMain.Location = New System.Drawing.Point(80, 78)
        Me.DiameterOfMain.MaxLength = 100
        Me.DiameterOfMain.Name = "DiameterOfMain"
        Me.DiameterOfMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiameterOfMain.Size = New System.Drawing.Size(190, 20)
        Me.DiameterOfMain.TabIndex = 20
        '
        'DigAreaAlteredCheckbox
        '
        Me.DigAreaAlteredCheckbox.AutoSize = True
        Me.DigAreaAlteredCheckbox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DigAreaAlteredCheckbox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DigAreaAlteredCheckbox.Location = New System.Drawing.Point(10, 154)
        Me.DigAreaAlteredCheckbox.Name = "DigAreaAlteredCheckbox"
        Me.DigAreaAlteredCheckbox.Size = New System.Drawing.Size(135, 18)
        Me.DigAreaAlteredCheckbox.TabIndex = 27
        Me.DigAreaAlteredCheckbox.Text = "Dig Area Altered By:"
        Me.DigAreaAlteredCheckbox.UseVisualStyleBackColor = True
        '
        'DigAreaAlteredPerson
        '
        Me.DigAreaAlteredPerson.Location = New System.Drawing.Point(147, 151)
        Me.DigAreaAlteredPerson.Name = "DigAreaAlteredPerson"
        Me.DigAreaAlteredPerson.Size = New System.Drawing.Size(129, 20)
        Me.DigAreaAlteredPerson.TabIndex = 26
        '
        'lblEVBENORCompletionDetails
        '
        Me.lblEVBENORCompletionDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEVBENORCompletionDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEVBENORCompletionDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblEVBENORCompletionDetails.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEVBENORCompletionDetails.Location = New System.Drawing.Point(344, 4)
        Me.lblEVBENORCompletionDetails.Name = "lblEVBENORCompletionDetails"
        Me.lblEVBENORCompletionDetails.Size = New System.Drawing.Size(258, 18)
        Me.lblEVBENORCompletionDetails.TabIndex = 251
        Me.lblEVBENORCompletionDetails.Text = "General Completion Details"
        Me.lblEVBENORCompletionDetails.Visible = False
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(641, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(143, 14)
        Me.Label17.TabIndex = 249
        Me.Label17.Text = "Completion Date/Locator"
        '
        'gBoxPrimary
        '
        Me.gBoxPrimary.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gBoxPrimary.BackColor = System.Drawing.Color.Gainsboro
        Me.gBoxPrimary.Controls.Add(Me.CommentsToExcavator)
        Me.gBoxPrimary.Controls.Add(Me.Label2)
        Me.gBoxPrimary.Controls.Add(Me.gbAcceptance)
        Me.gBoxPrimary.Controls.Add(Me.gBox_LocatorCommands)
        Me.gBoxPrimary.Controls.Add(Me.lblCompletions_CompletionDate)
        Me.gBoxPrimary.Controls.Add(Me.lblCompletions_CommentsToDispatch)
        Me.gBoxPrimary.Controls.Add(Me.CommentsToDispatch)
        Me.gBoxPrimary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gBoxPrimary.Location = New System.Drawing.Point(648, 22)
        Me.gBoxPrimary.Name = "gBoxPrimary"
        Me.gBoxPrimary.Size = New System.Drawing.Size(236, 518)
        Me.gBoxPrimary.TabIndex = 2
        Me.gBoxPrimary.TabStop = False
        '
        'CommentsToExcavator
        '
        Me.CommentsToExcavator.Location = New System.Drawing.Point(8, 176)
        Me.CommentsToExcavator.Multiline = True
        Me.CommentsToExcavator.Name = "CommentsToExcavator"
        Me.CommentsToExcavator.Size = New System.Drawing.Size(224, 88)
        Me.CommentsToExcavator.TabIndex = 4
    End Sub

End Class
