<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataConversion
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSkipConversion = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbSchools = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgBarTop = New System.Windows.Forms.ProgressBar()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.colRecType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFamilyLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIsMapped = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPCFamilyId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMMFamilyId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPCName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPCDob = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPCId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMMName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMMDob = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMMId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMMChildId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTopInfo = New System.Windows.Forms.Label()
        Me.lblWait1 = New System.Windows.Forms.Label()
        Me.lblWait2 = New System.Windows.Forms.Label()
        Me.GroupBoxInstructions = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnInstructionsContinue = New System.Windows.Forms.Button()
        Me.txtInstructions = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDoConversion = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnTestImport = New System.Windows.Forms.Button()
        Me.btnNotepad = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxInstructions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSkipConversion
        '
        Me.btnSkipConversion.Location = New System.Drawing.Point(76, 401)
        Me.btnSkipConversion.Name = "btnSkipConversion"
        Me.btnSkipConversion.Size = New System.Drawing.Size(157, 40)
        Me.btnSkipConversion.TabIndex = 7
        Me.btnSkipConversion.Text = "There are NO Legacy IDs to map  for this center"
        Me.btnSkipConversion.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbSchools)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ProgBarTop)
        Me.GroupBox1.Controls.Add(Me.GridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 337)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmbSchools
        '
        Me.cmbSchools.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchools.FormattingEnabled = True
        Me.cmbSchools.Location = New System.Drawing.Point(14, 32)
        Me.cmbSchools.Name = "cmbSchools"
        Me.cmbSchools.Size = New System.Drawing.Size(462, 21)
        Me.cmbSchools.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select School"
        '
        'ProgBarTop
        '
        Me.ProgBarTop.Enabled = False
        Me.ProgBarTop.Location = New System.Drawing.Point(14, 57)
        Me.ProgBarTop.MarqueeAnimationSpeed = 25
        Me.ProgBarTop.Name = "ProgBarTop"
        Me.ProgBarTop.Size = New System.Drawing.Size(647, 7)
        Me.ProgBarTop.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgBarTop.TabIndex = 2
        '
        'GridView1
        '
        Me.GridView1.AllowUserToAddRows = False
        Me.GridView1.AllowUserToDeleteRows = False
        Me.GridView1.AllowUserToResizeColumns = False
        Me.GridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRecType, Me.colFamilyLastName, Me.colIsMapped, Me.colPCFamilyId, Me.colMMFamilyId, Me.colPCName, Me.colPCDob, Me.colPCId, Me.colMMName, Me.colMMDob, Me.colMMId, Me.colMMChildId})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.GridView1.Location = New System.Drawing.Point(14, 64)
        Me.GridView1.MultiSelect = False
        Me.GridView1.Name = "GridView1"
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridView1.Size = New System.Drawing.Size(647, 258)
        Me.GridView1.TabIndex = 3
        '
        'colRecType
        '
        Me.colRecType.DataPropertyName = "RecType"
        Me.colRecType.HeaderText = "colRectype"
        Me.colRecType.Name = "colRecType"
        Me.colRecType.ReadOnly = True
        Me.colRecType.Visible = False
        '
        'colFamilyLastName
        '
        Me.colFamilyLastName.DataPropertyName = "FamilyLastName"
        Me.colFamilyLastName.HeaderText = "colFamilyLastName"
        Me.colFamilyLastName.Name = "colFamilyLastName"
        Me.colFamilyLastName.ReadOnly = True
        Me.colFamilyLastName.Visible = False
        '
        'colIsMapped
        '
        Me.colIsMapped.DataPropertyName = "IsMapped"
        Me.colIsMapped.HeaderText = "Found"
        Me.colIsMapped.Name = "colIsMapped"
        Me.colIsMapped.ReadOnly = True
        Me.colIsMapped.Visible = False
        Me.colIsMapped.Width = 60
        '
        'colPCFamilyId
        '
        Me.colPCFamilyId.DataPropertyName = "PCFamilyId"
        Me.colPCFamilyId.HeaderText = "colPCFamilyId"
        Me.colPCFamilyId.Name = "colPCFamilyId"
        Me.colPCFamilyId.ReadOnly = True
        Me.colPCFamilyId.Visible = False
        '
        'colMMFamilyId
        '
        Me.colMMFamilyId.DataPropertyName = "MMFamilyId"
        Me.colMMFamilyId.HeaderText = "colMMFamilyId"
        Me.colMMFamilyId.Name = "colMMFamilyId"
        Me.colMMFamilyId.ReadOnly = True
        Me.colMMFamilyId.Visible = False
        '
        'colPCName
        '
        Me.colPCName.DataPropertyName = "PCName"
        Me.colPCName.HeaderText = "Zalnevel Name"
        Me.colPCName.Name = "colPCName"
        Me.colPCName.ReadOnly = True
        Me.colPCName.Width = 232
        '
        'colPCDob
        '
        Me.colPCDob.DataPropertyName = "PCDob"
        Me.colPCDob.HeaderText = "DOB"
        Me.colPCDob.Name = "colPCDob"
        Me.colPCDob.ReadOnly = True
        Me.colPCDob.Width = 80
        '
        'colPCId
        '
        Me.colPCId.DataPropertyName = "PCId"
        Me.colPCId.HeaderText = "colPCId"
        Me.colPCId.Name = "colPCId"
        Me.colPCId.ReadOnly = True
        Me.colPCId.Visible = False
        '
        'colMMName
        '
        Me.colMMName.DataPropertyName = "MMName"
        Me.colMMName.HeaderText = "IxreLio Name"
        Me.colMMName.Name = "colMMName"
        Me.colMMName.ReadOnly = True
        Me.colMMName.Width = 231
        '
        'colMMDob
        '
        Me.colMMDob.DataPropertyName = "MMDob"
        Me.colMMDob.HeaderText = "DOB"
        Me.colMMDob.Name = "colMMDob"
        Me.colMMDob.ReadOnly = True
        '
        'colMMId
        '
        Me.colMMId.DataPropertyName = "MMId"
        Me.colMMId.HeaderText = "colMMId"
        Me.colMMId.Name = "colMMId"
        Me.colMMId.ReadOnly = True
        Me.colMMId.Visible = False
        '
        'colMMChildId
        '
        Me.colMMChildId.DataPropertyName = "MMChildId"
        Me.colMMChildId.HeaderText = "colMMChildId"
        Me.colMMChildId.Name = "colMMChildId"
        Me.colMMChildId.ReadOnly = True
        Me.colMMChildId.Visible = False
        '
        'lblTopInfo
        '
        Me.lblTopInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblTopInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblTopInfo.Name = "lblTopInfo"
        Me.lblTopInfo.Size = New System.Drawing.Size(675, 24)
        Me.lblTopInfo.TabIndex = 1
        Me.lblTopInfo.Text = "text in code"
        Me.lblTopInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWait1
        '
        Me.lblWait1.AutoSize = True
        Me.lblWait1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait1.ForeColor = System.Drawing.Color.Maroon
        Me.lblWait1.Location = New System.Drawing.Point(529, 52)
        Me.lblWait1.Name = "lblWait1"
        Me.lblWait1.Size = New System.Drawing.Size(101, 16)
        Me.lblWait1.TabIndex = 3
        Me.lblWait1.Text = "Retrieving Data"
        Me.lblWait1.Visible = False
        '
        'lblWait2
        '
        Me.lblWait2.AutoSize = True
        Me.lblWait2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait2.ForeColor = System.Drawing.Color.Maroon
        Me.lblWait2.Location = New System.Drawing.Point(529, 69)
        Me.lblWait2.Name = "lblWait2"
        Me.lblWait2.Size = New System.Drawing.Size(123, 16)
        Me.lblWait2.TabIndex = 4
        Me.lblWait2.Text = "Please be Patient..."
        Me.lblWait2.Visible = False
        '
        'GroupBoxInstructions
        '
        Me.GroupBoxInstructions.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxInstructions.Controls.Add(Me.Panel1)
        Me.GroupBoxInstructions.Location = New System.Drawing.Point(12, 474)
        Me.GroupBoxInstructions.Name = "GroupBoxInstructions"
        Me.GroupBoxInstructions.Size = New System.Drawing.Size(675, 337)
        Me.GroupBoxInstructions.TabIndex = 0
        Me.GroupBoxInstructions.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnInstructionsContinue)
        Me.Panel1.Controls.Add(Me.txtInstructions)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(14, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(647, 301)
        Me.Panel1.TabIndex = 0
        '
        'btnInstructionsContinue
        '
        Me.btnInstructionsContinue.Image = My.Resources.Resources.ForwardArrow_24
        Me.btnInstructionsContinue.Location = New System.Drawing.Point(575, 227)
        Me.btnInstructionsContinue.Name = "btnInstructionsContinue"
        Me.btnInstructionsContinue.Size = New System.Drawing.Size(58, 62)
        Me.btnInstructionsContinue.TabIndex = 3
        Me.btnInstructionsContinue.Text = "Continue"
        Me.btnInstructionsContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnInstructionsContinue.UseVisualStyleBackColor = True
        '
        'txtInstructions
        '
        Me.txtInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstructions.Location = New System.Drawing.Point(13, 34)
        Me.txtInstructions.Multiline = True
        Me.txtInstructions.Name = "txtInstructions"
        Me.txtInstructions.ReadOnly = True
        Me.txtInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInstructions.Size = New System.Drawing.Size(618, 187)
        Me.txtInstructions.TabIndex = 1
        Me.txtInstructions.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(12, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(621, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Please Read Carefully!"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDoConversion
        '
        Me.btnDoConversion.Location = New System.Drawing.Point(441, 401)
        Me.btnDoConversion.Name = "btnDoConversion"
        Me.btnDoConversion.Size = New System.Drawing.Size(157, 40)
        Me.btnDoConversion.TabIndex = 12
        Me.btnDoConversion.Text = "Import and Map Legacy IDs"
        Me.btnDoConversion.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(78, 385)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Skip This Center..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(442, 385)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Import Existing IDs..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(240, 385)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Test Import Process..."
        '
        'btnTestImport
        '
        Me.btnTestImport.Location = New System.Drawing.Point(239, 401)
        Me.btnTestImport.Name = "btnTestImport"
        Me.btnTestImport.Size = New System.Drawing.Size(157, 40)
        Me.btnTestImport.TabIndex = 9
        Me.btnTestImport.Text = "Create a file indicating import success"
        Me.btnTestImport.UseVisualStyleBackColor = True
        '
        'btnNotepad
        '
        Me.btnNotepad.Image = My.Resources.Resources.List_24
        Me.btnNotepad.Location = New System.Drawing.Point(395, 401)
        Me.btnNotepad.Name = "btnNotepad"
        Me.btnNotepad.Size = New System.Drawing.Size(40, 40)
        Me.btnNotepad.TabIndex = 10
        Me.btnNotepad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNotepad.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.Resources.PDFDoc_24
        Me.btnHelp.Location = New System.Drawing.Point(12, 379)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(58, 62)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "Help"
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Refresh_16
        Me.PictureBox1.Location = New System.Drawing.Point(17, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.Image = My.Resources.Resources.ExitForm_24
        Me.btnExit.Location = New System.Drawing.Point(629, 379)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(58, 62)
        Me.btnExit.TabIndex = 13
        Me.btnExit.Text = "Exit"
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmDataConversion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 453)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnNotepad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnTestImport)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblWait1)
        Me.Controls.Add(Me.lblWait2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnDoConversion)
        Me.Controls.Add(Me.GroupBoxInstructions)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnSkipConversion)
        Me.Controls.Add(Me.lblTopInfo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataConversion"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Retrieve and save Legacy IDs "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxInstructions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSkipConversion As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTopInfo As System.Windows.Forms.Label
    Friend WithEvents ProgBarTop As System.Windows.Forms.ProgressBar
    Friend WithEvents lblWait1 As System.Windows.Forms.Label
    Friend WithEvents lblWait2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSchools As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxInstructions As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnInstructionsContinue As System.Windows.Forms.Button
    Friend WithEvents txtInstructions As System.Windows.Forms.TextBox
    Friend WithEvents colRecType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFamilyLastName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIsMapped As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPCFamilyId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMMFamilyId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPCName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPCDob As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPCId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMMName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMMDob As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMMId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMMChildId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnDoConversion As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnTestImport As System.Windows.Forms.Button
    Friend WithEvents btnNotepad As System.Windows.Forms.Button
End Class
