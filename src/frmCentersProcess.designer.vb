<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCentersProcess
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCentersProcess))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTopInfo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProgBarTop = New System.Windows.Forms.ProgressBar()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.colDisplayRegion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplaySchool = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProcessingStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRegionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionSortOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSchoolID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSchoolCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSchoolName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSchoolSortOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostalCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAreaCode1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPhoneNumber1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAreaCode2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPhoneNumber2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAreaCodeFax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFaxNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAsLoadedIsSelected = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIxreLioSchoolId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIsOKToProcess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProcessingStatusID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIxreLioDisplaySchoolID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProgBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.picError = New System.Windows.Forms.PictureBox()
        Me.btnProcess = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTopInfo
        '
        Me.lblTopInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblTopInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblTopInfo.Name = "lblTopInfo"
        Me.lblTopInfo.Size = New System.Drawing.Size(605, 24)
        Me.lblTopInfo.TabIndex = 6
        Me.lblTopInfo.Text = "Process and transmit data for selected centers."
        Me.lblTopInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProgBarTop)
        Me.GroupBox1.Controls.Add(Me.GridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(605, 319)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ProgBarTop
        '
        Me.ProgBarTop.Enabled = False
        Me.ProgBarTop.Location = New System.Drawing.Point(15, 17)
        Me.ProgBarTop.MarqueeAnimationSpeed = 25
        Me.ProgBarTop.Name = "ProgBarTop"
        Me.ProgBarTop.Size = New System.Drawing.Size(574, 7)
        Me.ProgBarTop.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgBarTop.TabIndex = 0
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
        Me.GridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDisplayRegion, Me.colDisplaySchool, Me.colProcessingStatus, Me.colSelected, Me.colRegionID, Me.colRegionCode, Me.colRegionName, Me.colRegionSortOrder, Me.colSchoolID, Me.colSchoolCode, Me.colSchoolName, Me.colSchoolSortOrder, Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colAreaCode1, Me.colPhoneNumber1, Me.colAreaCode2, Me.colPhoneNumber2, Me.colAreaCodeFax, Me.colFaxNumber, Me.colAsLoadedIsSelected, Me.colPK, Me.colIxreLioSchoolId, Me.colIsOKToProcess, Me.colProcessingStatusID, Me.colIxreLioDisplaySchoolID})
        Me.GridView1.Location = New System.Drawing.Point(15, 24)
        Me.GridView1.MultiSelect = False
        Me.GridView1.Name = "GridView1"
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridView1.Size = New System.Drawing.Size(574, 279)
        Me.GridView1.TabIndex = 0
        '
        'colDisplayRegion
        '
        Me.colDisplayRegion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDisplayRegion.DataPropertyName = "DisplayRegion"
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.colDisplayRegion.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDisplayRegion.HeaderText = "Region"
        Me.colDisplayRegion.Name = "colDisplayRegion"
        Me.colDisplayRegion.ReadOnly = True
        Me.colDisplayRegion.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDisplayRegion.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDisplaySchool
        '
        Me.colDisplaySchool.DataPropertyName = "DisplaySchool"
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.colDisplaySchool.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDisplaySchool.HeaderText = "School"
        Me.colDisplaySchool.Name = "colDisplaySchool"
        Me.colDisplaySchool.ReadOnly = True
        Me.colDisplaySchool.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDisplaySchool.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDisplaySchool.Width = 240
        '
        'colProcessingStatus
        '
        Me.colProcessingStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colProcessingStatus.DataPropertyName = "ProcessingStatus"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.NullValue = CType(resources.GetObject("DataGridViewCellStyle4.NullValue"), Object)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.colProcessingStatus.DefaultCellStyle = DataGridViewCellStyle4
        Me.colProcessingStatus.HeaderText = "Status"
        Me.colProcessingStatus.Name = "colProcessingStatus"
        Me.colProcessingStatus.ReadOnly = True
        Me.colProcessingStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colProcessingStatus.Width = 60
        '
        'colSelected
        '
        Me.colSelected.DataPropertyName = "Selected"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.NullValue = False
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        Me.colSelected.DefaultCellStyle = DataGridViewCellStyle5
        Me.colSelected.HeaderText = "Select"
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSelected.Width = 70
        '
        'colRegionID
        '
        Me.colRegionID.DataPropertyName = "RegionID"
        Me.colRegionID.HeaderText = "RegionID"
        Me.colRegionID.Name = "colRegionID"
        Me.colRegionID.ReadOnly = True
        Me.colRegionID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRegionID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRegionID.Visible = False
        '
        'colRegionCode
        '
        Me.colRegionCode.DataPropertyName = "RegionCode"
        Me.colRegionCode.HeaderText = "RegionCode"
        Me.colRegionCode.Name = "colRegionCode"
        Me.colRegionCode.ReadOnly = True
        Me.colRegionCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRegionCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRegionCode.Visible = False
        '
        'colRegionName
        '
        Me.colRegionName.DataPropertyName = "RegionName"
        Me.colRegionName.HeaderText = "RegionName"
        Me.colRegionName.Name = "colRegionName"
        Me.colRegionName.ReadOnly = True
        Me.colRegionName.Visible = False
        '
        'colRegionSortOrder
        '
        Me.colRegionSortOrder.DataPropertyName = "RegionSortOrder"
        Me.colRegionSortOrder.HeaderText = "RegionSortOrder"
        Me.colRegionSortOrder.Name = "colRegionSortOrder"
        Me.colRegionSortOrder.ReadOnly = True
        Me.colRegionSortOrder.Visible = False
        '
        'colSchoolID
        '
        Me.colSchoolID.DataPropertyName = "SchoolID"
        Me.colSchoolID.HeaderText = "SchoolID"
        Me.colSchoolID.Name = "colSchoolID"
        Me.colSchoolID.ReadOnly = True
        Me.colSchoolID.Visible = False
        '
        'colSchoolCode
        '
        Me.colSchoolCode.DataPropertyName = "SchoolCode"
        Me.colSchoolCode.HeaderText = "SchoolCode"
        Me.colSchoolCode.Name = "colSchoolCode"
        Me.colSchoolCode.ReadOnly = True
        Me.colSchoolCode.Visible = False
        '
        'colSchoolName
        '
        Me.colSchoolName.DataPropertyName = "SchoolName"
        Me.colSchoolName.HeaderText = "SchoolName"
        Me.colSchoolName.Name = "colSchoolName"
        Me.colSchoolName.ReadOnly = True
        Me.colSchoolName.Visible = False
        '
        'colSchoolSortOrder
        '
        Me.colSchoolSortOrder.DataPropertyName = "SchoolSortOrder"
        Me.colSchoolSortOrder.HeaderText = "SchoolSortOrder"
        Me.colSchoolSortOrder.Name = "colSchoolSortOrder"
        Me.colSchoolSortOrder.ReadOnly = True
        Me.colSchoolSortOrder.Visible = False
        '
        'colAddress1
        '
        Me.colAddress1.DataPropertyName = "Address1"
        Me.colAddress1.HeaderText = "Address1"
        Me.colAddress1.Name = "colAddress1"
        Me.colAddress1.ReadOnly = True
        Me.colAddress1.Visible = False
        '
        'colAddress2
        '
        Me.colAddress2.DataPropertyName = "Address2"
        Me.colAddress2.HeaderText = "Address2"
        Me.colAddress2.Name = "colAddress2"
        Me.colAddress2.ReadOnly = True
        Me.colAddress2.Visible = False
        '
        'colCity
        '
        Me.colCity.DataPropertyName = "City"
        Me.colCity.HeaderText = "City"
        Me.colCity.Name = "colCity"
        Me.colCity.ReadOnly = True
        Me.colCity.Visible = False
        '
        'colRegion
        '
        Me.colRegion.DataPropertyName = "Region"
        Me.colRegion.HeaderText = "Region"
        Me.colRegion.Name = "colRegion"
        Me.colRegion.ReadOnly = True
        Me.colRegion.Visible = False
        '
        'colPostalCode
        '
        Me.colPostalCode.DataPropertyName = "PostalCode"
        Me.colPostalCode.HeaderText = "PostalCode"
        Me.colPostalCode.Name = "colPostalCode"
        Me.colPostalCode.ReadOnly = True
        Me.colPostalCode.Visible = False
        '
        'colAreaCode1
        '
        Me.colAreaCode1.DataPropertyName = "AreaCode1"
        Me.colAreaCode1.HeaderText = "AreaCode1"
        Me.colAreaCode1.Name = "colAreaCode1"
        Me.colAreaCode1.ReadOnly = True
        Me.colAreaCode1.Visible = False
        '
        'colPhoneNumber1
        '
        Me.colPhoneNumber1.DataPropertyName = "PhoneNumber1"
        Me.colPhoneNumber1.HeaderText = "PhoneNumber1"
        Me.colPhoneNumber1.Name = "colPhoneNumber1"
        Me.colPhoneNumber1.ReadOnly = True
        Me.colPhoneNumber1.Visible = False
        '
        'colAreaCode2
        '
        Me.colAreaCode2.DataPropertyName = "AreaCode2"
        Me.colAreaCode2.HeaderText = "AreaCode2"
        Me.colAreaCode2.Name = "colAreaCode2"
        Me.colAreaCode2.ReadOnly = True
        Me.colAreaCode2.Visible = False
        '
        'colPhoneNumber2
        '
        Me.colPhoneNumber2.DataPropertyName = "PhoneNumber2"
        Me.colPhoneNumber2.HeaderText = "PhoneNumber2"
        Me.colPhoneNumber2.Name = "colPhoneNumber2"
        Me.colPhoneNumber2.ReadOnly = True
        Me.colPhoneNumber2.Visible = False
        '
        'colAreaCodeFax
        '
        Me.colAreaCodeFax.DataPropertyName = "AreaCodeFax"
        Me.colAreaCodeFax.HeaderText = "AreaCodeFax"
        Me.colAreaCodeFax.Name = "colAreaCodeFax"
        Me.colAreaCodeFax.ReadOnly = True
        Me.colAreaCodeFax.Visible = False
        '
        'colFaxNumber
        '
        Me.colFaxNumber.DataPropertyName = "FaxNumber"
        Me.colFaxNumber.HeaderText = "FaxNumber"
        Me.colFaxNumber.Name = "colFaxNumber"
        Me.colFaxNumber.ReadOnly = True
        Me.colFaxNumber.Visible = False
        '
        'colAsLoadedIsSelected
        '
        Me.colAsLoadedIsSelected.DataPropertyName = "AsLoadedIsSelected"
        Me.colAsLoadedIsSelected.HeaderText = "AsLoadedIsSelected"
        Me.colAsLoadedIsSelected.Name = "colAsLoadedIsSelected"
        Me.colAsLoadedIsSelected.ReadOnly = True
        Me.colAsLoadedIsSelected.Visible = False
        '
        'colPK
        '
        Me.colPK.DataPropertyName = "PK"
        Me.colPK.HeaderText = "PK"
        Me.colPK.Name = "colPK"
        Me.colPK.ReadOnly = True
        Me.colPK.Visible = False
        '
        'colIxreLioSchoolId
        '
        Me.colIxreLioSchoolId.DataPropertyName = "IxreLioSchoolId"
        Me.colIxreLioSchoolId.HeaderText = "IxreLioSchoolId"
        Me.colIxreLioSchoolId.Name = "colIxreLioSchoolId"
        Me.colIxreLioSchoolId.ReadOnly = True
        Me.colIxreLioSchoolId.Visible = False
        '
        'colIsOKToProcess
        '
        Me.colIsOKToProcess.DataPropertyName = "IsOKToProcess"
        Me.colIsOKToProcess.HeaderText = "IsOKToProcess"
        Me.colIsOKToProcess.Name = "colIsOKToProcess"
        Me.colIsOKToProcess.ReadOnly = True
        Me.colIsOKToProcess.Visible = False
        '
        'colProcessingStatusID
        '
        Me.colProcessingStatusID.DataPropertyName = "ProcessingStatusID"
        Me.colProcessingStatusID.HeaderText = "ProcessingStatusID"
        Me.colProcessingStatusID.Name = "colProcessingStatusID"
        Me.colProcessingStatusID.Visible = False
        '
        'colIxreLioDisplaySchoolID
        '
        Me.colIxreLioDisplaySchoolID.DataPropertyName = "IxreLioDisplaySchoolID"
        Me.colIxreLioDisplaySchoolID.HeaderText = "IxreLioDisplaySchoolID"
        Me.colIxreLioDisplaySchoolID.Name = "colIxreLioDisplaySchoolID"
        Me.colIxreLioDisplaySchoolID.ReadOnly = True
        Me.colIxreLioDisplaySchoolID.Visible = False
        '
        'ProgBar1
        '
        Me.ProgBar1.Location = New System.Drawing.Point(24, 379)
        Me.ProgBar1.Name = "ProgBar1"
        Me.ProgBar1.Size = New System.Drawing.Size(121, 16)
        Me.ProgBar1.TabIndex = 4
        Me.ProgBar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(24, 363)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(58, 13)
        Me.lblProgress.TabIndex = 3
        Me.lblProgress.Text = "lblProgress"
        Me.lblProgress.Visible = False
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.SystemColors.Control
        Me.lblError.Location = New System.Drawing.Point(39, 403)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(337, 15)
        Me.lblError.TabIndex = 5
        Me.lblError.Text = "Click the red icon above to display error information for the center."
        Me.lblError.Visible = False
        '
        'picError
        '
        Me.picError.Image = My.Resources.LightRed_16
        Me.picError.Location = New System.Drawing.Point(24, 401)
        Me.picError.Name = "picError"
        Me.picError.Size = New System.Drawing.Size(16, 16)
        Me.picError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picError.TabIndex = 51
        Me.picError.TabStop = False
        Me.picError.Visible = False
        '
        'btnProcess
        '
        Me.btnProcess.Image = My.Resources.UploadToWeb_24
        Me.btnProcess.Location = New System.Drawing.Point(495, 362)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(58, 62)
        Me.btnProcess.TabIndex = 1
        Me.btnProcess.Text = "Process"
        Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.ExitForm_24
        Me.btnCancel.Location = New System.Drawing.Point(559, 361)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 62)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Exit"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Refresh_16
        Me.PictureBox1.Location = New System.Drawing.Point(17, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'frmCentersProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 436)
        Me.Controls.Add(Me.picError)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgBar1)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblTopInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCentersProcess"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IxreLio Process"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTopInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GridView1 As DataGridView
    Friend WithEvents btnProcess As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents ProgBar1 As ProgressBar
    Friend WithEvents lblProgress As Label
    Friend WithEvents ProgBarTop As ProgressBar
    Friend WithEvents lblError As Label
    Friend WithEvents picError As PictureBox
    Friend WithEvents colDisplayRegion As DataGridViewTextBoxColumn
    Friend WithEvents colDisplaySchool As DataGridViewTextBoxColumn
    Friend WithEvents colProcessingStatus As DataGridViewImageColumn
    Friend WithEvents colSelected As DataGridViewCheckBoxColumn
    Friend WithEvents colRegionID As DataGridViewTextBoxColumn
    Friend WithEvents colRegionCode As DataGridViewTextBoxColumn
    Friend WithEvents colRegionName As DataGridViewTextBoxColumn
    Friend WithEvents colRegionSortOrder As DataGridViewTextBoxColumn
    Friend WithEvents colSchoolID As DataGridViewTextBoxColumn
    Friend WithEvents colSchoolCode As DataGridViewTextBoxColumn
    Friend WithEvents colSchoolName As DataGridViewTextBoxColumn
    Friend WithEvents colSchoolSortOrder As DataGridViewTextBoxColumn
    Friend WithEvents colAddress1 As DataGridViewTextBoxColumn
    Friend WithEvents colAddress2 As DataGridViewTextBoxColumn
    Friend WithEvents colCity As DataGridViewTextBoxColumn
    Friend WithEvents colRegion As DataGridViewTextBoxColumn
    Friend WithEvents colPostalCode As DataGridViewTextBoxColumn
    Friend WithEvents colAreaCode1 As DataGridViewTextBoxColumn
    Friend WithEvents colPhoneNumber1 As DataGridViewTextBoxColumn
    Friend WithEvents colAreaCode2 As DataGridViewTextBoxColumn
    Friend WithEvents colPhoneNumber2 As DataGridViewTextBoxColumn
    Friend WithEvents colAreaCodeFax As DataGridViewTextBoxColumn
    Friend WithEvents colFaxNumber As DataGridViewTextBoxColumn
    Friend WithEvents colAsLoadedIsSelected As DataGridViewTextBoxColumn
    Friend WithEvents colPK As DataGridViewTextBoxColumn
    Friend WithEvents colIxreLioSchoolId As DataGridViewTextBoxColumn
    Friend WithEvents colIsOKToProcess As DataGridViewTextBoxColumn
    Friend WithEvents colProcessingStatusID As DataGridViewTextBoxColumn
    Friend WithEvents colIxreLioDisplaySchoolID As DataGridViewTextBoxColumn
End Class
