<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCentersConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTopInfo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.colIxreLioSchoolId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIxreLioDisplaySchoolID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplayRegion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplaySchool = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRegionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRegionSortOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.colProcessingStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colSchoolID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIsOKToProcess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProcessingStatusID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFtpUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFtpPassword = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtEnrollmentDate = New System.Windows.Forms.DateTimePicker()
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
        Me.lblTopInfo.Size = New System.Drawing.Size(675, 24)
        Me.lblTopInfo.TabIndex = 11
        Me.lblTopInfo.Text = "text in code"
        Me.lblTopInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAll)
        Me.GroupBox1.Controls.Add(Me.GridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 302)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(543, 24)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(15, 14)
        Me.chkAll.TabIndex = 1
        Me.chkAll.UseVisualStyleBackColor = True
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
        Me.GridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIxreLioSchoolId, Me.colIxreLioDisplaySchoolID, Me.colDisplayRegion, Me.colDisplaySchool, Me.colSelected, Me.colRegionID, Me.colRegionCode, Me.colRegionName, Me.colRegionSortOrder, Me.colSchoolCode, Me.colSchoolName, Me.colSchoolSortOrder, Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colAreaCode1, Me.colPhoneNumber1, Me.colAreaCode2, Me.colPhoneNumber2, Me.colAreaCodeFax, Me.colFaxNumber, Me.colAsLoadedIsSelected, Me.colPK, Me.colProcessingStatus, Me.colSchoolID, Me.colIsOKToProcess, Me.colProcessingStatusID})
        Me.GridView1.Location = New System.Drawing.Point(14, 19)
        Me.GridView1.MultiSelect = False
        Me.GridView1.Name = "GridView1"
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridView1.Size = New System.Drawing.Size(647, 266)
        Me.GridView1.TabIndex = 0
        '
        'colIxreLioSchoolId
        '
        Me.colIxreLioSchoolId.DataPropertyName = "IxreLioSchoolID"
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.colIxreLioSchoolId.DefaultCellStyle = DataGridViewCellStyle2
        Me.colIxreLioSchoolId.HeaderText = "ID"
        Me.colIxreLioSchoolId.Name = "colIxreLioSchoolId"
        Me.colIxreLioSchoolId.ReadOnly = True
        Me.colIxreLioSchoolId.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIxreLioSchoolId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colIxreLioSchoolId.Visible = False
        '
        'colIxreLioDisplaySchoolID
        '
        Me.colIxreLioDisplaySchoolID.DataPropertyName = "IxreLioDisplaySchoolID"
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.colIxreLioDisplaySchoolID.DefaultCellStyle = DataGridViewCellStyle3
        Me.colIxreLioDisplaySchoolID.HeaderText = "School ID"
        Me.colIxreLioDisplaySchoolID.Name = "colIxreLioDisplaySchoolID"
        Me.colIxreLioDisplaySchoolID.ReadOnly = True
        Me.colIxreLioDisplaySchoolID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIxreLioDisplaySchoolID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colIxreLioDisplaySchoolID.Width = 120
        '
        'colDisplayRegion
        '
        Me.colDisplayRegion.DataPropertyName = "DisplayRegion"
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.colDisplayRegion.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDisplayRegion.HeaderText = "Region"
        Me.colDisplayRegion.Name = "colDisplayRegion"
        Me.colDisplayRegion.ReadOnly = True
        Me.colDisplayRegion.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDisplayRegion.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDisplayRegion.Width = 180
        '
        'colDisplaySchool
        '
        Me.colDisplaySchool.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDisplaySchool.DataPropertyName = "DisplaySchool"
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        Me.colDisplaySchool.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDisplaySchool.HeaderText = "School"
        Me.colDisplaySchool.Name = "colDisplaySchool"
        Me.colDisplaySchool.ReadOnly = True
        Me.colDisplaySchool.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDisplaySchool.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSelected
        '
        Me.colSelected.DataPropertyName = "Selected"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.NullValue = False
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.colSelected.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSelected.HeaderText = ""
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
        'colProcessingStatus
        '
        Me.colProcessingStatus.DataPropertyName = "ProcessingStatus"
        Me.colProcessingStatus.HeaderText = "ProcessingStatus"
        Me.colProcessingStatus.Name = "colProcessingStatus"
        Me.colProcessingStatus.Visible = False
        '
        'colSchoolID
        '
        Me.colSchoolID.DataPropertyName = "SchoolID"
        Me.colSchoolID.HeaderText = "SchoolID"
        Me.colSchoolID.Name = "colSchoolID"
        Me.colSchoolID.Visible = False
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 381)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Client Identifier:"
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(101, 403)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(255, 21)
        Me.txtPassword.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 408)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Client Credential:"
        '
        'txtUserName
        '
        Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(101, 376)
        Me.txtUserName.MaxLength = 5
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(69, 21)
        Me.txtUserName.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(367, 408)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "ftp Password:"
        '
        'txtFtpUserName
        '
        Me.txtFtpUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFtpUserName.Location = New System.Drawing.Point(441, 376)
        Me.txtFtpUserName.MaxLength = 50
        Me.txtFtpUserName.Name = "txtFtpUserName"
        Me.txtFtpUserName.Size = New System.Drawing.Size(118, 21)
        Me.txtFtpUserName.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(365, 381)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "ftp Username:"
        '
        'txtFtpPassword
        '
        Me.txtFtpPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFtpPassword.Location = New System.Drawing.Point(441, 403)
        Me.txtFtpPassword.MaxLength = 50
        Me.txtFtpPassword.Name = "txtFtpPassword"
        Me.txtFtpPassword.Size = New System.Drawing.Size(118, 21)
        Me.txtFtpPassword.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.School_16
        Me.PictureBox1.Location = New System.Drawing.Point(17, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.Image = My.Resources.Resources.ExitForm_24
        Me.btnExit.Location = New System.Drawing.Point(629, 376)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(58, 62)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "Exit"
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.CancelForm_24
        Me.btnCancel.Location = New System.Drawing.Point(565, 376)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 62)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(23, 342)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(59, 13)
        Me.lblSelected.TabIndex = 42
        Me.lblSelected.Text = "lblSelected"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 454)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(154, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Food Program Enrollment Date:"
        '
        'dtEnrollmentDate
        '
        Me.dtEnrollmentDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEnrollmentDate.Location = New System.Drawing.Point(172, 450)
        Me.dtEnrollmentDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEnrollmentDate.Name = "dtEnrollmentDate"
        Me.dtEnrollmentDate.Size = New System.Drawing.Size(115, 20)
        Me.dtEnrollmentDate.TabIndex = 44
        '
        'frmCentersConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 484)
        Me.Controls.Add(Me.dtEnrollmentDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSelected)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFtpUserName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFtpPassword)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTopInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCentersConfig"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IxreLio Centers"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTopInfo As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GridView1 As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents chkAll As CheckBox
    Friend WithEvents btnExit As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFtpUserName As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFtpPassword As TextBox
    Friend WithEvents lblSelected As Label
    Friend WithEvents colIxreLioSchoolId As DataGridViewTextBoxColumn
    Friend WithEvents colIxreLioDisplaySchoolID As DataGridViewTextBoxColumn
    Friend WithEvents colDisplayRegion As DataGridViewTextBoxColumn
    Friend WithEvents colDisplaySchool As DataGridViewTextBoxColumn
    Friend WithEvents colSelected As DataGridViewCheckBoxColumn
    Friend WithEvents colRegionID As DataGridViewTextBoxColumn
    Friend WithEvents colRegionCode As DataGridViewTextBoxColumn
    Friend WithEvents colRegionName As DataGridViewTextBoxColumn
    Friend WithEvents colRegionSortOrder As DataGridViewTextBoxColumn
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
    Friend WithEvents colProcessingStatus As DataGridViewImageColumn
    Friend WithEvents colSchoolID As DataGridViewTextBoxColumn
    Friend WithEvents colIsOKToProcess As DataGridViewTextBoxColumn
    Friend WithEvents colProcessingStatusID As DataGridViewTextBoxColumn
    Friend WithEvents Label5 As Label
    Friend WithEvents dtEnrollmentDate As DateTimePicker
End Class
