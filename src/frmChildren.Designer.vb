<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChildren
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
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTopInfo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.rbPending = New System.Windows.Forms.RadioButton()
        Me.rbNotEnrolled = New System.Windows.Forms.RadioButton()
        Me.rbAll = New System.Windows.Forms.RadioButton()
        Me.rbEnrolled = New System.Windows.Forms.RadioButton()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.colMinuteNenuChildIdentifier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnrollmentStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnrollDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtrasDataData1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSchoolID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPersonId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChildSchoolId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMiddleName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDOB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtrasDataPk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtrasDataKeyValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAsLoadedExtrasDataData1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtrasDataPaperworkPk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtrasDataPaperworkData1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAsLoadedExtrasPaperworkData1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbSchools = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lblIncluded = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTopInfo
        '
        Me.lblTopInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblTopInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblTopInfo.Name = "lblTopInfo"
        Me.lblTopInfo.Size = New System.Drawing.Size(573, 24)
        Me.lblTopInfo.TabIndex = 0
        Me.lblTopInfo.Text = "text in code"
        Me.lblTopInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAll)
        Me.GroupBox1.Controls.Add(Me.rbPending)
        Me.GroupBox1.Controls.Add(Me.rbNotEnrolled)
        Me.GroupBox1.Controls.Add(Me.rbAll)
        Me.GroupBox1.Controls.Add(Me.rbEnrolled)
        Me.GroupBox1.Controls.Add(Me.GridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(573, 350)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Children"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(487, 20)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(71, 17)
        Me.chkAll.TabIndex = 4
        Me.chkAll.Text = "Check All"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'rbPending
        '
        Me.rbPending.AutoSize = True
        Me.rbPending.Location = New System.Drawing.Point(218, 20)
        Me.rbPending.Name = "rbPending"
        Me.rbPending.Size = New System.Drawing.Size(64, 17)
        Me.rbPending.TabIndex = 3
        Me.rbPending.Text = "Pending"
        Me.rbPending.UseVisualStyleBackColor = True
        '
        'rbNotEnrolled
        '
        Me.rbNotEnrolled.AutoSize = True
        Me.rbNotEnrolled.Location = New System.Drawing.Point(129, 20)
        Me.rbNotEnrolled.Name = "rbNotEnrolled"
        Me.rbNotEnrolled.Size = New System.Drawing.Size(83, 17)
        Me.rbNotEnrolled.TabIndex = 2
        Me.rbNotEnrolled.Text = "Not Enrolled"
        Me.rbNotEnrolled.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Checked = True
        Me.rbAll.Location = New System.Drawing.Point(18, 20)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(36, 17)
        Me.rbAll.TabIndex = 0
        Me.rbAll.TabStop = True
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rbEnrolled
        '
        Me.rbEnrolled.AutoSize = True
        Me.rbEnrolled.Location = New System.Drawing.Point(60, 20)
        Me.rbEnrolled.Name = "rbEnrolled"
        Me.rbEnrolled.Size = New System.Drawing.Size(63, 17)
        Me.rbEnrolled.TabIndex = 1
        Me.rbEnrolled.Text = "Enrolled"
        Me.rbEnrolled.UseVisualStyleBackColor = True
        '
        'GridView1
        '
        Me.GridView1.AllowUserToAddRows = False
        Me.GridView1.AllowUserToDeleteRows = False
        Me.GridView1.AllowUserToResizeColumns = False
        Me.GridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.GridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSchoolID, Me.colPersonId, Me.colChildSchoolId, Me.colFirstName, Me.colLastName, Me.colMiddleName, Me.colDisplayName, Me.colDOB, Me.colExtrasDataPk, Me.colExtrasDataKeyValue, Me.colExtrasDataData1, Me.colAsLoadedExtrasDataData1, Me.colMinuteNenuChildIdentifier, Me.colExtrasDataPaperworkPk, Me.colExtrasDataPaperworkData1, Me.colAsLoadedExtrasPaperworkData1, Me.colEnrollmentStatus, Me.colEnrollDate})
        Me.GridView1.Location = New System.Drawing.Point(15, 44)
        Me.GridView1.Name = "GridView1"
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridView1.Size = New System.Drawing.Size(542, 289)
        Me.GridView1.TabIndex = 5
        '
        'colMinuteNenuChildIdentifier
        '
        Me.colMinuteNenuChildIdentifier.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colMinuteNenuChildIdentifier.DataPropertyName = "MinuteNenuChildIdentifier"
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.Black
        Me.colMinuteNenuChildIdentifier.DefaultCellStyle = DataGridViewCellStyle22
        Me.colMinuteNenuChildIdentifier.HeaderText = "ID"
        Me.colMinuteNenuChildIdentifier.Name = "colMinuteNenuChildIdentifier"
        Me.colMinuteNenuChildIdentifier.ReadOnly = True
        Me.colMinuteNenuChildIdentifier.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colMinuteNenuChildIdentifier.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMinuteNenuChildIdentifier.Width = 80
        '
        'colDisplayName
        '
        Me.colDisplayName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDisplayName.DataPropertyName = "DisplayName"
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        Me.colDisplayName.DefaultCellStyle = DataGridViewCellStyle15
        Me.colDisplayName.HeaderText = "Child"
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.ReadOnly = True
        Me.colDisplayName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colEnrollmentStatus
        '
        Me.colEnrollmentStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colEnrollmentStatus.DataPropertyName = "EnrollStatus"
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        Me.colEnrollmentStatus.DefaultCellStyle = DataGridViewCellStyle16
        Me.colEnrollmentStatus.HeaderText = "Enrolled"
        Me.colEnrollmentStatus.Name = "colEnrollmentStatus"
        Me.colEnrollmentStatus.ReadOnly = True
        Me.colEnrollmentStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colEnrollmentStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEnrollmentStatus.Width = 60
        '
        'colEnrollDate
        '
        Me.colEnrollDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colEnrollDate.DataPropertyName = "EnrollDate"
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        Me.colEnrollDate.DefaultCellStyle = DataGridViewCellStyle17
        Me.colEnrollDate.HeaderText = "Date"
        Me.colEnrollDate.Name = "colEnrollDate"
        Me.colEnrollDate.ReadOnly = True
        Me.colEnrollDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colEnrollDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colEnrollDate.Width = 70
        '
        'colExtrasDataData1
        '
        Me.colExtrasDataData1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colExtrasDataData1.DataPropertyName = "ExtrasDataData1"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.NullValue = False
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.Black
        Me.colExtrasDataData1.DefaultCellStyle = DataGridViewCellStyle23
        Me.colExtrasDataData1.HeaderText = "Include"
        Me.colExtrasDataData1.Name = "colExtrasDataData1"
        Me.colExtrasDataData1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colExtrasDataData1.Width = 70
        '
        'colSchoolID
        '
        Me.colSchoolID.DataPropertyName = "SchoolID"
        Me.colSchoolID.HeaderText = "SchoolID "
        Me.colSchoolID.Name = "colSchoolID"
        Me.colSchoolID.ReadOnly = True
        Me.colSchoolID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSchoolID.Visible = False
        '
        'colPersonId
        '
        Me.colPersonId.DataPropertyName = "PersonId"
        Me.colPersonId.HeaderText = "PersonId"
        Me.colPersonId.Name = "colPersonId"
        Me.colPersonId.ReadOnly = True
        Me.colPersonId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPersonId.Visible = False
        '
        'colChildSchoolId
        '
        Me.colChildSchoolId.DataPropertyName = "ChildSchoolId"
        Me.colChildSchoolId.HeaderText = "ChildSchoolId"
        Me.colChildSchoolId.Name = "colChildSchoolId"
        Me.colChildSchoolId.ReadOnly = True
        Me.colChildSchoolId.Visible = False
        '
        'colFirstName
        '
        Me.colFirstName.DataPropertyName = "FirstName"
        Me.colFirstName.HeaderText = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.ReadOnly = True
        Me.colFirstName.Visible = False
        '
        'colLastName
        '
        Me.colLastName.DataPropertyName = "lastName"
        Me.colLastName.HeaderText = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.ReadOnly = True
        Me.colLastName.Visible = False
        '
        'colMiddleName
        '
        Me.colMiddleName.DataPropertyName = "MiddleName"
        Me.colMiddleName.HeaderText = "MiddleName"
        Me.colMiddleName.Name = "colMiddleName"
        Me.colMiddleName.ReadOnly = True
        Me.colMiddleName.Visible = False
        '
        'colDOB
        '
        Me.colDOB.DataPropertyName = "DOB"
        Me.colDOB.HeaderText = "DOB"
        Me.colDOB.Name = "colDOB"
        Me.colDOB.ReadOnly = True
        Me.colDOB.Visible = False
        '
        'colExtrasDataPk
        '
        Me.colExtrasDataPk.DataPropertyName = "ExtrasDataPk"
        Me.colExtrasDataPk.HeaderText = "ExtrasDataPk"
        Me.colExtrasDataPk.Name = "colExtrasDataPk"
        Me.colExtrasDataPk.ReadOnly = True
        Me.colExtrasDataPk.Visible = False
        '
        'colExtrasDataKeyValue
        '
        Me.colExtrasDataKeyValue.DataPropertyName = "ExtrasDataKeyValue"
        Me.colExtrasDataKeyValue.HeaderText = "ExtrasDataKeyValue"
        Me.colExtrasDataKeyValue.Name = "colExtrasDataKeyValue"
        Me.colExtrasDataKeyValue.ReadOnly = True
        Me.colExtrasDataKeyValue.Visible = False
        '
        'colAsLoadedExtrasDataData1
        '
        Me.colAsLoadedExtrasDataData1.DataPropertyName = "AsLoadedExtrasDataData1"
        Me.colAsLoadedExtrasDataData1.HeaderText = "AsLoadedExtrasDataData1"
        Me.colAsLoadedExtrasDataData1.Name = "colAsLoadedExtrasDataData1"
        Me.colAsLoadedExtrasDataData1.ReadOnly = True
        Me.colAsLoadedExtrasDataData1.Visible = False
        '
        'colExtrasDataPaperworkPk
        '
        Me.colExtrasDataPaperworkPk.DataPropertyName = "ExtrasDataPaperworkPk"
        Me.colExtrasDataPaperworkPk.HeaderText = "ExtrasDataPaperworkPk"
        Me.colExtrasDataPaperworkPk.Name = "colExtrasDataPaperworkPk"
        Me.colExtrasDataPaperworkPk.ReadOnly = True
        Me.colExtrasDataPaperworkPk.Visible = False
        '
        'colExtrasDataPaperworkData1
        '
        Me.colExtrasDataPaperworkData1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colExtrasDataPaperworkData1.DataPropertyName = "ExtrasDataPaperworkData1"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle20.NullValue = False
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        Me.colExtrasDataPaperworkData1.DefaultCellStyle = DataGridViewCellStyle20
        Me.colExtrasDataPaperworkData1.HeaderText = "Paperwork"
        Me.colExtrasDataPaperworkData1.Name = "colExtrasDataPaperworkData1"
        Me.colExtrasDataPaperworkData1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colExtrasDataPaperworkData1.Width = 70
        '
        'colAsLoadedExtrasPaperworkData1
        '
        Me.colAsLoadedExtrasPaperworkData1.DataPropertyName = "AsLoadedExtrasPaperworkData1"
        Me.colAsLoadedExtrasPaperworkData1.HeaderText = "AsLoadedExtrasPaperworkData1"
        Me.colAsLoadedExtrasPaperworkData1.Name = "colAsLoadedExtrasPaperworkData1"
        Me.colAsLoadedExtrasPaperworkData1.ReadOnly = True
        Me.colAsLoadedExtrasPaperworkData1.Visible = False
        '
        'cmbSchools
        '
        Me.cmbSchools.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchools.FormattingEnabled = True
        Me.cmbSchools.Location = New System.Drawing.Point(28, 68)
        Me.cmbSchools.Name = "cmbSchools"
        Me.cmbSchools.Size = New System.Drawing.Size(462, 21)
        Me.cmbSchools.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select School"
        '
        'btnExit
        '
        Me.btnExit.Image = My.Resources.Resources.ExitForm_24
        Me.btnExit.Location = New System.Drawing.Point(527, 451)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(58, 62)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.CancelForm_24
        Me.btnCancel.Location = New System.Drawing.Point(463, 451)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 62)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.User_16
        Me.PictureBox1.Location = New System.Drawing.Point(17, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 45
        Me.PictureBox1.TabStop = False
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(25, 454)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(59, 13)
        Me.lblSelected.TabIndex = 4
        Me.lblSelected.Text = "lblSelected"
        '
        'lblIncluded
        '
        Me.lblIncluded.AutoSize = True
        Me.lblIncluded.Location = New System.Drawing.Point(24, 475)
        Me.lblIncluded.Name = "lblIncluded"
        Me.lblIncluded.Size = New System.Drawing.Size(58, 13)
        Me.lblIncluded.TabIndex = 5
        Me.lblIncluded.Text = "lblIncluded"
        '
        'frmChildren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 523)
        Me.Controls.Add(Me.lblIncluded)
        Me.Controls.Add(Me.lblSelected)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSchools)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblTopInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChildren"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IxreLio Children"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTopInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbSchools As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents rbPending As System.Windows.Forms.RadioButton
    Friend WithEvents rbNotEnrolled As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbEnrolled As System.Windows.Forms.RadioButton
    Friend WithEvents lblIncluded As System.Windows.Forms.Label
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents colMinuteNenuChildIdentifier As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnrollmentStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnrollDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtrasDataData1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colSchoolID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPersonId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChildSchoolId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFirstName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMiddleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDOB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtrasDataPk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtrasDataKeyValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAsLoadedExtrasDataData1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtrasDataPaperworkPk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtrasDataPaperworkData1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAsLoadedExtrasPaperworkData1 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
