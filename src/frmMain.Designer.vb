<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCheckInMenu = New System.Windows.Forms.Button()
        Me.btnCheckOutMenu = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lbltime = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnKeyboard = New System.Windows.Forms.Button()
        Me.cboExtendTime = New System.Windows.Forms.ComboBox()
        Me.btnViewReport = New System.Windows.Forms.Button()
        Me.lblTransactionType = New System.Windows.Forms.Label()
        Me.lblEmployee = New System.Windows.Forms.Label()
        Me.lblEmployeeName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblExtendTime = New System.Windows.Forms.Label()
        Me.txtAssetTag = New System.Windows.Forms.TextBox()
        Me.txtEmployee = New System.Windows.Forms.TextBox()
        Me.gridDetails = New System.Windows.Forms.DataGridView()
        Me.columnNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnDateAcquired = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnAssetTag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columnCustomer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.menuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssetOutstandingReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCheckInMenu
        '
        Me.btnCheckInMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckInMenu.BackColor = System.Drawing.Color.Blue
        Me.btnCheckInMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckInMenu.Location = New System.Drawing.Point(3, 3)
        Me.btnCheckInMenu.Name = "btnCheckInMenu"
        Me.btnCheckInMenu.Size = New System.Drawing.Size(161, 116)
        Me.btnCheckInMenu.TabIndex = 0
        Me.btnCheckInMenu.Text = "Check In"
        Me.btnCheckInMenu.UseVisualStyleBackColor = False
        '
        'btnCheckOutMenu
        '
        Me.btnCheckOutMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckOutMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckOutMenu.Location = New System.Drawing.Point(3, 123)
        Me.btnCheckOutMenu.Name = "btnCheckOutMenu"
        Me.btnCheckOutMenu.Size = New System.Drawing.Size(161, 116)
        Me.btnCheckOutMenu.TabIndex = 0
        Me.btnCheckOutMenu.Text = "Check Out"
        Me.btnCheckOutMenu.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 40)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridDetails)
        Me.SplitContainer1.Size = New System.Drawing.Size(1164, 687)
        Me.SplitContainer1.SplitterDistance = 243
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCheckInMenu)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCheckOutMenu)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbltime)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblMsg)
        Me.SplitContainer2.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnKeyboard)
        Me.SplitContainer2.Panel2.Controls.Add(Me.cboExtendTime)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnViewReport)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTransactionType)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblEmployee)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblEmployeeName)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblExtendTime)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtAssetTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtEmployee)
        Me.SplitContainer2.Size = New System.Drawing.Size(1164, 243)
        Me.SplitContainer2.SplitterDistance = 171
        Me.SplitContainer2.TabIndex = 7
        '
        'lbltime
        '
        Me.lbltime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbltime.AutoSize = True
        Me.lbltime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltime.Location = New System.Drawing.Point(702, 8)
        Me.lbltime.Name = "lbltime"
        Me.lbltime.Size = New System.Drawing.Size(0, 13)
        Me.lbltime.TabIndex = 9
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(177, 10)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(0, 29)
        Me.lblMsg.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(482, 52)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(124, 155)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'btnKeyboard
        '
        Me.btnKeyboard.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnKeyboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKeyboard.Location = New System.Drawing.Point(733, 0)
        Me.btnKeyboard.Name = "btnKeyboard"
        Me.btnKeyboard.Size = New System.Drawing.Size(126, 239)
        Me.btnKeyboard.TabIndex = 6
        Me.btnKeyboard.Text = "Keyboard"
        Me.btnKeyboard.UseVisualStyleBackColor = True
        '
        'cboExtendTime
        '
        Me.cboExtendTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExtendTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboExtendTime.FormattingEnabled = True
        Me.cboExtendTime.Items.AddRange(New Object() {"Select...", "12 hours", "24 hours", "48 hours"})
        Me.cboExtendTime.Location = New System.Drawing.Point(173, 172)
        Me.cboExtendTime.Name = "cboExtendTime"
        Me.cboExtendTime.Size = New System.Drawing.Size(303, 37)
        Me.cboExtendTime.TabIndex = 5
        '
        'btnViewReport
        '
        Me.btnViewReport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnViewReport.Enabled = False
        Me.btnViewReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewReport.Location = New System.Drawing.Point(859, 0)
        Me.btnViewReport.Name = "btnViewReport"
        Me.btnViewReport.Size = New System.Drawing.Size(126, 239)
        Me.btnViewReport.TabIndex = 3
        Me.btnViewReport.Text = "View Report"
        Me.btnViewReport.UseVisualStyleBackColor = True
        '
        'lblTransactionType
        '
        Me.lblTransactionType.AutoSize = True
        Me.lblTransactionType.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransactionType.Location = New System.Drawing.Point(2, 8)
        Me.lblTransactionType.Name = "lblTransactionType"
        Me.lblTransactionType.Size = New System.Drawing.Size(160, 31)
        Me.lblTransactionType.TabIndex = 4
        Me.lblTransactionType.Text = "Check  Out"
        '
        'lblEmployee
        '
        Me.lblEmployee.AutoSize = True
        Me.lblEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmployee.Location = New System.Drawing.Point(17, 58)
        Me.lblEmployee.Name = "lblEmployee"
        Me.lblEmployee.Size = New System.Drawing.Size(128, 29)
        Me.lblEmployee.TabIndex = 1
        Me.lblEmployee.Text = "Employee:"
        '
        'lblEmployeeName
        '
        Me.lblEmployeeName.AutoSize = True
        Me.lblEmployeeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmployeeName.Location = New System.Drawing.Point(168, 90)
        Me.lblEmployeeName.Name = "lblEmployeeName"
        Me.lblEmployeeName.Size = New System.Drawing.Size(78, 29)
        Me.lblEmployeeName.TabIndex = 4
        Me.lblEmployeeName.Text = "Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 29)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Asset Tag:"
        '
        'lblExtendTime
        '
        Me.lblExtendTime.AutoSize = True
        Me.lblExtendTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtendTime.Location = New System.Drawing.Point(17, 178)
        Me.lblExtendTime.Name = "lblExtendTime"
        Me.lblExtendTime.Size = New System.Drawing.Size(155, 29)
        Me.lblExtendTime.TabIndex = 1
        Me.lblExtendTime.Text = "Extend Time:"
        '
        'txtAssetTag
        '
        Me.txtAssetTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssetTag.Location = New System.Drawing.Point(173, 131)
        Me.txtAssetTag.Name = "txtAssetTag"
        Me.txtAssetTag.Size = New System.Drawing.Size(303, 35)
        Me.txtAssetTag.TabIndex = 2
        '
        'txtEmployee
        '
        Me.txtEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmployee.Location = New System.Drawing.Point(173, 52)
        Me.txtEmployee.Name = "txtEmployee"
        Me.txtEmployee.Size = New System.Drawing.Size(303, 35)
        Me.txtEmployee.TabIndex = 2
        '
        'gridDetails
        '
        Me.gridDetails.AllowUserToAddRows = False
        Me.gridDetails.AllowUserToDeleteRows = False
        Me.gridDetails.AllowUserToOrderColumns = True
        Me.gridDetails.AllowUserToResizeColumns = False
        Me.gridDetails.AllowUserToResizeRows = False
        Me.gridDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.gridDetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridDetails.ColumnHeadersHeight = 40
        Me.gridDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.columnNo, Me.columnDate, Me.columnDateAcquired, Me.columnQty, Me.columnAssetTag, Me.columnDescription, Me.columnCustomer})
        Me.gridDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridDetails.Location = New System.Drawing.Point(0, 0)
        Me.gridDetails.MultiSelect = False
        Me.gridDetails.Name = "gridDetails"
        Me.gridDetails.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridDetails.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gridDetails.RowHeadersVisible = False
        Me.gridDetails.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetails.Size = New System.Drawing.Size(1160, 436)
        Me.gridDetails.TabIndex = 5
        '
        'columnNo
        '
        Me.columnNo.HeaderText = "No."
        Me.columnNo.Name = "columnNo"
        Me.columnNo.ReadOnly = True
        Me.columnNo.Width = 76
        '
        'columnDate
        '
        Me.columnDate.HeaderText = "Time"
        Me.columnDate.Name = "columnDate"
        Me.columnDate.ReadOnly = True
        Me.columnDate.Width = 94
        '
        'columnDateAcquired
        '
        Me.columnDateAcquired.HeaderText = "Acquired Date"
        Me.columnDateAcquired.Name = "columnDateAcquired"
        Me.columnDateAcquired.ReadOnly = True
        Me.columnDateAcquired.Visible = False
        Me.columnDateAcquired.Width = 190
        '
        'columnQty
        '
        Me.columnQty.HeaderText = "Qty."
        Me.columnQty.Name = "columnQty"
        Me.columnQty.ReadOnly = True
        Me.columnQty.Width = 80
        '
        'columnAssetTag
        '
        Me.columnAssetTag.HeaderText = "Asset Tag"
        Me.columnAssetTag.Name = "columnAssetTag"
        Me.columnAssetTag.ReadOnly = True
        Me.columnAssetTag.Width = 146
        '
        'columnDescription
        '
        Me.columnDescription.HeaderText = "Description                             "
        Me.columnDescription.Name = "columnDescription"
        Me.columnDescription.ReadOnly = True
        Me.columnDescription.Width = 334
        '
        'columnCustomer
        '
        Me.columnCustomer.HeaderText = "Name"
        Me.columnCustomer.Name = "columnCustomer"
        Me.columnCustomer.ReadOnly = True
        Me.columnCustomer.Width = 103
        '
        'menuStrip
        '
        Me.menuStrip.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.ReportsToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.menuStrip.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip.Name = "menuStrip"
        Me.menuStrip.Size = New System.Drawing.Size(1164, 40)
        Me.menuStrip.TabIndex = 1
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogOutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(64, 36)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'LogOutToolStripMenuItem
        '
        Me.LogOutToolStripMenuItem.Name = "LogOutToolStripMenuItem"
        Me.LogOutToolStripMenuItem.Size = New System.Drawing.Size(172, 36)
        Me.LogOutToolStripMenuItem.Text = "Log out"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(172, 36)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportsToolStripMenuItem, Me.ConfigurationsToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(124, 36)
        Me.WindowsToolStripMenuItem.Text = "&Windows"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(276, 36)
        Me.ReportsToolStripMenuItem.Text = "Synchronize Data"
        '
        'ConfigurationsToolStripMenuItem
        '
        Me.ConfigurationsToolStripMenuItem.Name = "ConfigurationsToolStripMenuItem"
        Me.ConfigurationsToolStripMenuItem.Size = New System.Drawing.Size(276, 36)
        Me.ConfigurationsToolStripMenuItem.Text = "Configurations"
        '
        'ReportsToolStripMenuItem1
        '
        Me.ReportsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssetOutstandingReportToolStripMenuItem})
        Me.ReportsToolStripMenuItem1.Name = "ReportsToolStripMenuItem1"
        Me.ReportsToolStripMenuItem1.Size = New System.Drawing.Size(108, 36)
        Me.ReportsToolStripMenuItem1.Text = "Reports"
        '
        'AssetOutstandingReportToolStripMenuItem
        '
        Me.AssetOutstandingReportToolStripMenuItem.Name = "AssetOutstandingReportToolStripMenuItem"
        Me.AssetOutstandingReportToolStripMenuItem.Size = New System.Drawing.Size(363, 36)
        Me.AssetOutstandingReportToolStripMenuItem.Text = "Asset Outstanding Report"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(77, 36)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(170, 36)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1164, 727)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.menuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuStrip
        Me.Name = "frmMain"
        Me.Text = "Cyrofen TelnoRia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuStrip.ResumeLayout(False)
        Me.menuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCheckInMenu As System.Windows.Forms.Button
    Friend WithEvents btnCheckOutMenu As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents cboExtendTime As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmployeeName As System.Windows.Forms.Label
    Friend WithEvents lblTransactionType As System.Windows.Forms.Label
    Friend WithEvents btnViewReport As System.Windows.Forms.Button
    Friend WithEvents txtEmployee As System.Windows.Forms.TextBox
    Friend WithEvents txtAssetTag As System.Windows.Forms.TextBox
    Friend WithEvents lblEmployee As System.Windows.Forms.Label
    Friend WithEvents lblExtendTime As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents menuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gridDetails As System.Windows.Forms.DataGridView
    Friend WithEvents btnKeyboard As System.Windows.Forms.Button
    Friend WithEvents columnNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnDateAcquired As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnAssetTag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents columnCustomer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssetOutstandingReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lbltime As System.Windows.Forms.Label

End Class
