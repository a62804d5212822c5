<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncomeSourcesForm
    Inherits valmemex.DocumentEditBaseForm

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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IncomeSourcesForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvAccountList = New System.Windows.Forms.DataGridView()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gboxAccountDetails = New System.Windows.Forms.GroupBox()
        Me.cbEndYear = New valmemex.cslib.YearAgeCbo()
        Me.cbStartYear = New valmemex.cslib.YearAgeCbo()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.cbSurvivorPct = New System.Windows.Forms.ComboBox()
        Me.cbSurvivor = New System.Windows.Forms.ComboBox()
        Me.cbCOLAPct = New System.Windows.Forms.ComboBox()
        Me.lblSurvPct = New System.Windows.Forms.Label()
        Me.cbCOLA = New System.Windows.Forms.ComboBox()
        Me.lblCOLAPCT = New System.Windows.Forms.Label()
        Me.lblCOLA = New System.Windows.Forms.Label()
        Me.lblSurvivor = New System.Windows.Forms.Label()
        Me.lblYearlyAmount = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblStartYear = New System.Windows.Forms.Label()
        Me.cbSource = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbOwner = New System.Windows.Forms.ComboBox()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cbYearEnd = New valmemex.cslib.YearAgeCbo()
        Me.lblDuplicateAccountNamesWarning = New System.Windows.Forms.Label()
        Me.lblActiveTabLabel = New System.Windows.Forms.Label()
        Me.lblActiveTabName = New System.Windows.Forms.Label()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.dgvtxtOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvtxtSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvtxtMonthlyAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvtxtAnnualAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvcbInvestmentType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dgvAccount_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvAccountList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxAccountDetails.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvAccountList
        '
        Me.dgvAccountList.AllowUserToAddRows = False
        Me.dgvAccountList.AllowUserToDeleteRows = False
        Me.dgvAccountList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAccountList.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAccountList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAccountList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAccountList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvtxtOwner, Me.dgvtxtSource, Me.dgvtxtMonthlyAmount, Me.dgvtxtAnnualAmount, Me.dgvcbInvestmentType, Me.dgvAccount_ID})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAccountList.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAccountList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.dgvAccountList.Location = New System.Drawing.Point(13, 110)
        Me.dgvAccountList.MultiSelect = False
        Me.dgvAccountList.Name = "dgvAccountList"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAccountList.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAccountList.RowHeadersVisible = False
        Me.dgvAccountList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAccountList.ShowEditingIcon = False
        Me.dgvAccountList.Size = New System.Drawing.Size(608, 186)
        Me.dgvAccountList.TabIndex = 5
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnNew.Location = New System.Drawing.Point(13, 55)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(78, 27)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCopy.Location = New System.Drawing.Point(97, 55)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(78, 27)
        Me.btnCopy.TabIndex = 1
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnDelete.Location = New System.Drawing.Point(265, 55)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(13, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Account List"
        '
        'gboxAccountDetails
        '
        Me.gboxAccountDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gboxAccountDetails.Controls.Add(Me.cbEndYear)
        Me.gboxAccountDetails.Controls.Add(Me.cbStartYear)
        Me.gboxAccountDetails.Controls.Add(Me.btnCancel)
        Me.gboxAccountDetails.Controls.Add(Me.btnSave)
        Me.gboxAccountDetails.Controls.Add(Me.txtAmount)
        Me.gboxAccountDetails.Controls.Add(Me.cbSurvivorPct)
        Me.gboxAccountDetails.Controls.Add(Me.cbSurvivor)
        Me.gboxAccountDetails.Controls.Add(Me.cbCOLAPct)
        Me.gboxAccountDetails.Controls.Add(Me.lblSurvPct)
        Me.gboxAccountDetails.Controls.Add(Me.cbCOLA)
        Me.gboxAccountDetails.Controls.Add(Me.lblCOLAPCT)
        Me.gboxAccountDetails.Controls.Add(Me.lblCOLA)
        Me.gboxAccountDetails.Controls.Add(Me.lblSurvivor)
        Me.gboxAccountDetails.Controls.Add(Me.lblYearlyAmount)
        Me.gboxAccountDetails.Controls.Add(Me.Label4)
        Me.gboxAccountDetails.Controls.Add(Me.lblAmount)
        Me.gboxAccountDetails.Controls.Add(Me.lblEndDate)
        Me.gboxAccountDetails.Controls.Add(Me.lblStartYear)
        Me.gboxAccountDetails.Controls.Add(Me.cbSource)
        Me.gboxAccountDetails.Controls.Add(Me.Label3)
        Me.gboxAccountDetails.Controls.Add(Me.cbOwner)
        Me.gboxAccountDetails.Controls.Add(Me.lblOwner)
        Me.gboxAccountDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gboxAccountDetails.Location = New System.Drawing.Point(13, 355)
        Me.gboxAccountDetails.Name = "gboxAccountDetails"
        Me.gboxAccountDetails.Size = New System.Drawing.Size(429, 251)
        Me.gboxAccountDetails.TabIndex = 7
        Me.gboxAccountDetails.TabStop = False
        '
        'cbEndYear
        '
        Me.cbEndYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEndYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbEndYear.FormattingEnabled = True
        Me.cbEndYear.Location = New System.Drawing.Point(283, 71)
        Me.cbEndYear.Name = "cbEndYear"
        Me.cbEndYear.Size = New System.Drawing.Size(121, 21)
        Me.cbEndYear.TabIndex = 12
        Me.cbEndYear.Year = 9999
        '
        'cbStartYear
        '
        Me.cbStartYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStartYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbStartYear.FormattingEnabled = True
        Me.cbStartYear.Location = New System.Drawing.Point(104, 71)
        Me.cbStartYear.Name = "cbStartYear"
        Me.cbStartYear.Size = New System.Drawing.Size(115, 21)
        Me.cbStartYear.TabIndex = 11
        Me.cbStartYear.Year = 9999
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCancel.Location = New System.Drawing.Point(189, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(77, 190)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(76, 24)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtAmount
        '
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtAmount.Location = New System.Drawing.Point(104, 150)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(136, 20)
        Me.txtAmount.TabIndex = 8
        '
        'cbSurvivorPct
        '
        Me.cbSurvivorPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivorPct.FormattingEnabled = True
        Me.cbSurvivorPct.Items.AddRange(New Object() {"25%", "50%", "75%", "80%", "100%", "Or type the value you want"})
        Me.cbSurvivorPct.Location = New System.Drawing.Point(175, 122)
        Me.cbSurvivorPct.Name = "cbSurvivorPct"
        Me.cbSurvivorPct.Size = New System.Drawing.Size(65, 21)
        Me.cbSurvivorPct.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cbSurvivorPct, "Enter any percentage value here.  For example, 5%, 95%, 55.34%")
        '
        'cbSurvivor
        '
        Me.cbSurvivor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivor.FormattingEnabled = True
        Me.cbSurvivor.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbSurvivor.Location = New System.Drawing.Point(104, 121)
        Me.cbSurvivor.Name = "cbSurvivor"
        Me.cbSurvivor.Size = New System.Drawing.Size(65, 21)
        Me.cbSurvivor.TabIndex = 6
        Me.cbSurvivor.Text = "No"
        '
        'cbCOLAPct
        '
        Me.cbCOLAPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLAPct.FormattingEnabled = True
        Me.cbCOLAPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "Or type the value you want"})
        Me.cbCOLAPct.Location = New System.Drawing.Point(175, 98)
        Me.cbCOLAPct.Name = "cbCOLAPct"
        Me.cbCOLAPct.Size = New System.Drawing.Size(65, 21)
        Me.cbCOLAPct.TabIndex = 5
        '
        'lblSurvPct
        '
        Me.lblSurvPct.AutoEllipsis = True
        Me.lblSurvPct.AutoSize = True
        Me.lblSurvPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSurvPct.Location = New System.Drawing.Point(246, 125)
        Me.lblSurvPct.Name = "lblSurvPct"
        Me.lblSurvPct.Size = New System.Drawing.Size(102, 13)
        Me.lblSurvPct.TabIndex = 0
        Me.lblSurvPct.Text = "% to benefit survivor"
        '
        'cbCOLA
        '
        Me.cbCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLA.FormattingEnabled = True
        Me.cbCOLA.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbCOLA.Location = New System.Drawing.Point(104, 97)
        Me.cbCOLA.Name = "cbCOLA"
        Me.cbCOLA.Size = New System.Drawing.Size(65, 21)
        Me.cbCOLA.TabIndex = 4
        Me.cbCOLA.Text = "No"
        '
        'lblCOLAPCT
        '
        Me.lblCOLAPCT.AutoEllipsis = True
        Me.lblCOLAPCT.AutoSize = True
        Me.lblCOLAPCT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLAPCT.Location = New System.Drawing.Point(246, 101)
        Me.lblCOLAPCT.Name = "lblCOLAPCT"
        Me.lblCOLAPCT.Size = New System.Drawing.Size(71, 13)
        Me.lblCOLAPCT.TabIndex = 0
        Me.lblCOLAPCT.Text = "COLA % Year"
        '
        'lblCOLA
        '
        Me.lblCOLA.AutoEllipsis = True
        Me.lblCOLA.AutoSize = True
        Me.lblCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLA.Location = New System.Drawing.Point(16, 101)
        Me.lblCOLA.Name = "lblCOLA"
        Me.lblCOLA.Size = New System.Drawing.Size(35, 13)
        Me.lblCOLA.TabIndex = 0
        Me.lblCOLA.Text = "COLA"
        '
        'lblSurvivor
        '
        Me.lblSurvivor.AutoEllipsis = True
        Me.lblSurvivor.AutoSize = True
        Me.lblSurvivor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSurvivor.Location = New System.Drawing.Point(16, 125)
        Me.lblSurvivor.Name = "lblSurvivor"
        Me.lblSurvivor.Size = New System.Drawing.Size(82, 13)
        Me.lblSurvivor.TabIndex = 0
        Me.lblSurvivor.Text = "Survivor Benefit"
        '
        'lblYearlyAmount
        '
        Me.lblYearlyAmount.AutoEllipsis = True
        Me.lblYearlyAmount.AutoSize = True
        Me.lblYearlyAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblYearlyAmount.Location = New System.Drawing.Point(246, 153)
        Me.lblYearlyAmount.MinimumSize = New System.Drawing.Size(130, 0)
        Me.lblYearlyAmount.Name = "lblYearlyAmount"
        Me.lblYearlyAmount.Size = New System.Drawing.Size(130, 13)
        Me.lblYearlyAmount.TabIndex = 0
        Me.lblYearlyAmount.Text = "$123,456,789.00"
        Me.lblYearlyAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(382, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Yearly"
        '
        'lblAmount
        '
        Me.lblAmount.AutoEllipsis = True
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblAmount.Location = New System.Drawing.Point(16, 153)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(83, 13)
        Me.lblAmount.TabIndex = 0
        Me.lblAmount.Text = "Monthly Amount"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoEllipsis = True
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblEndDate.Location = New System.Drawing.Point(225, 71)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(51, 13)
        Me.lblEndDate.TabIndex = 0
        Me.lblEndDate.Text = "End Year"
        '
        'lblStartYear
        '
        Me.lblStartYear.AutoEllipsis = True
        Me.lblStartYear.AutoSize = True
        Me.lblStartYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblStartYear.Location = New System.Drawing.Point(16, 71)
        Me.lblStartYear.Name = "lblStartYear"
        Me.lblStartYear.Size = New System.Drawing.Size(54, 13)
        Me.lblStartYear.TabIndex = 0
        Me.lblStartYear.Text = "Start Year"
        '
        'cbSource
        '
        Me.cbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSource.FormattingEnabled = True
        Me.cbSource.Items.AddRange(New Object() {"Employment Income", "Social Security", "Pension", "Or type in any value you want"})
        Me.cbSource.Location = New System.Drawing.Point(104, 43)
        Me.cbSource.Name = "cbSource"
        Me.cbSource.Size = New System.Drawing.Size(189, 21)
        Me.cbSource.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(16, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Source"
        '
        'cbOwner
        '
        Me.cbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbOwner.FormattingEnabled = True
        Me.cbOwner.Location = New System.Drawing.Point(104, 16)
        Me.cbOwner.Name = "cbOwner"
        Me.cbOwner.Size = New System.Drawing.Size(189, 21)
        Me.cbOwner.TabIndex = 0
        '
        'lblOwner
        '
        Me.lblOwner.AutoEllipsis = True
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblOwner.Location = New System.Drawing.Point(16, 17)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(38, 13)
        Me.lblOwner.TabIndex = 0
        Me.lblOwner.Text = "Owner"
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(10, 335)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Account Details"
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnEdit.Location = New System.Drawing.Point(181, 55)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(78, 27)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'cbYearEnd
        '
        Me.cbYearEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbYearEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbYearEnd.FormattingEnabled = True
        Me.cbYearEnd.Location = New System.Drawing.Point(283, 71)
        Me.cbYearEnd.Name = "cbYearEnd"
        Me.cbYearEnd.Size = New System.Drawing.Size(121, 21)
        Me.cbYearEnd.TabIndex = 12
        Me.cbYearEnd.Year = 9999
        '
        'lblDuplicateAccountNamesWarning
        '
        Me.lblDuplicateAccountNamesWarning.AutoEllipsis = True
        Me.lblDuplicateAccountNamesWarning.AutoSize = True
        Me.lblDuplicateAccountNamesWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDuplicateAccountNamesWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDuplicateAccountNamesWarning.Location = New System.Drawing.Point(458, 417)
        Me.lblDuplicateAccountNamesWarning.Name = "lblDuplicateAccountNamesWarning"
        Me.lblDuplicateAccountNamesWarning.Size = New System.Drawing.Size(357, 130)
        Me.lblDuplicateAccountNamesWarning.TabIndex = 8
        Me.lblDuplicateAccountNamesWarning.Tag = "WarningLabel"
        Me.lblDuplicateAccountNamesWarning.Text = resources.GetString("lblDuplicateAccountNamesWarning.Text")
        Me.lblDuplicateAccountNamesWarning.Visible = False
        '
        'lblActiveTabLabel
        '
        Me.lblActiveTabLabel.AutoEllipsis = True
        Me.lblActiveTabLabel.AutoSize = True
        Me.lblActiveTabLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblActiveTabLabel.Location = New System.Drawing.Point(321, 91)
        Me.lblActiveTabLabel.Name = "lblActiveTabLabel"
        Me.lblActiveTabLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblActiveTabLabel.TabIndex = 9
        Me.lblActiveTabLabel.Text = "Active Tab: "
        Me.lblActiveTabLabel.Visible = False
        '
        'lblActiveTabName
        '
        Me.lblActiveTabName.AutoEllipsis = True
        Me.lblActiveTabName.AutoSize = True
        Me.lblActiveTabName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblActiveTabName.Location = New System.Drawing.Point(392, 91)
        Me.lblActiveTabName.MaximumSize = New System.Drawing.Size(250, 0)
        Me.lblActiveTabName.MinimumSize = New System.Drawing.Size(250, 0)
        Me.lblActiveTabName.Name = "lblActiveTabName"
        Me.lblActiveTabName.Size = New System.Drawing.Size(250, 13)
        Me.lblActiveTabName.TabIndex = 9
        Me.lblActiveTabName.Text = "Active Tab Name Goes here"
        Me.lblActiveTabName.Visible = False
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnMoveUp.Location = New System.Drawing.Point(627, 158)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveUp.TabIndex = 10
        Me.btnMoveUp.Text = "Move Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnMoveDown.Location = New System.Drawing.Point(627, 187)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveDown.TabIndex = 10
        Me.btnMoveDown.Text = "Move Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'dgvtxtOwner
        '
        Me.dgvtxtOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvtxtOwner.HeaderText = "Owner"
        Me.dgvtxtOwner.Name = "dgvtxtOwner"
        Me.dgvtxtOwner.ReadOnly = True
        Me.dgvtxtOwner.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvtxtSource
        '
        Me.dgvtxtSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvtxtSource.HeaderText = "Source"
        Me.dgvtxtSource.Name = "dgvtxtSource"
        Me.dgvtxtSource.ReadOnly = True
        Me.dgvtxtSource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvtxtMonthlyAmount
        '
        Me.dgvtxtMonthlyAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Format = "C2"
        Me.dgvtxtMonthlyAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvtxtMonthlyAmount.HeaderText = "Monthly Amount"
        Me.dgvtxtMonthlyAmount.Name = "dgvtxtMonthlyAmount"
        Me.dgvtxtMonthlyAmount.ReadOnly = True
        Me.dgvtxtMonthlyAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvtxtAnnualAmount
        '
        Me.dgvtxtAnnualAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle3.Format = "C2"
        Me.dgvtxtAnnualAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvtxtAnnualAmount.HeaderText = "Annual Amount"
        Me.dgvtxtAnnualAmount.Name = "dgvtxtAnnualAmount"
        Me.dgvtxtAnnualAmount.ReadOnly = True
        Me.dgvtxtAnnualAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvcbInvestmentType
        '
        Me.dgvcbInvestmentType.HeaderText = "Account Type"
        Me.dgvcbInvestmentType.Name = "dgvcbInvestmentType"
        Me.dgvcbInvestmentType.Visible = False
        Me.dgvcbInvestmentType.Width = 125
        '
        'dgvAccount_ID
        '
        Me.dgvAccount_ID.HeaderText = "Account_ID (not displayed)"
        Me.dgvAccount_ID.Name = "dgvAccount_ID"
        Me.dgvAccount_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgvAccount_ID.Visible = False
        '
        'IncomeSourcesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.lblActiveTabName)
        Me.Controls.Add(Me.lblActiveTabLabel)
        Me.Controls.Add(Me.lblDuplicateAccountNamesWarning)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgvAccountList)
        Me.Controls.Add(Me.gboxAccountDetails)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Name = "IncomeSourcesForm"
        Me.Text = "Retire Now - Income Sources Form"
        Me.Controls.SetChildIndex(Me.btnDelete, 0)
        Me.Controls.SetChildIndex(Me.btnEdit, 0)
        Me.Controls.SetChildIndex(Me.gboxAccountDetails, 0)
        Me.Controls.SetChildIndex(Me.dgvAccountList, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnNew, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnCopy, 0)
        Me.Controls.SetChildIndex(Me.lblDuplicateAccountNamesWarning, 0)
        Me.Controls.SetChildIndex(Me.lblActiveTabLabel, 0)
        Me.Controls.SetChildIndex(Me.lblActiveTabName, 0)
        Me.Controls.SetChildIndex(Me.btnMoveUp, 0)
        Me.Controls.SetChildIndex(Me.btnMoveDown, 0)
        CType(Me.dgvAccountList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxAccountDetails.ResumeLayout(False)
        Me.gboxAccountDetails.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvAccountList As System.Windows.Forms.DataGridView
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gboxAccountDetails As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents lblStartYear As System.Windows.Forms.Label
    Friend WithEvents dgvcbAnnualAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbCOLA As System.Windows.Forms.ComboBox
    Friend WithEvents lblCOLA As System.Windows.Forms.Label
    Friend WithEvents cbCOLAPct As System.Windows.Forms.ComboBox
    Friend WithEvents lblCOLAPCT As System.Windows.Forms.Label
    Friend WithEvents cbSurvivorPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbSurvivor As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurvPct As System.Windows.Forms.Label
    Friend WithEvents lblSurvivor As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cbSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cbStartYear As valmemex.cslib.YearAgeCbo
    Friend WithEvents cbEndYear As valmemex.cslib.YearAgeCbo
    Friend WithEvents cbYearEnd As valmemex.cslib.YearAgeCbo
    Friend WithEvents lblDuplicateAccountNamesWarning As System.Windows.Forms.Label
    Friend WithEvents lblActiveTabLabel As System.Windows.Forms.Label
    Friend WithEvents lblActiveTabName As System.Windows.Forms.Label
    Friend WithEvents lblYearlyAmount As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvtxtOwner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvtxtSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvtxtMonthlyAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvtxtAnnualAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcbInvestmentType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents dgvAccount_ID As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
