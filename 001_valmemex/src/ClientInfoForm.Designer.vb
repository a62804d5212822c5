<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClientInfoForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.lblDOB = New System.Windows.Forms.Label()
        Me.lblRetirementDate = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.dtpRetirementDate = New System.Windows.Forms.DateTimePicker()
        Me.txtComment = New System.Windows.Forms.RichTextBox()
        Me.lblConcerns = New System.Windows.Forms.Label()
        Me.txtFinancialConcerns = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckLastYearsTaxReturn = New System.Windows.Forms.CheckBox()
        Me.ckLifeInsurancePolicies = New System.Windows.Forms.CheckBox()
        Me.ckRetirementAccountStatements = New System.Windows.Forms.CheckBox()
        Me.ckSocialSecurityStatement = New System.Windows.Forms.CheckBox()
        Me.ckMutualFundStatements = New System.Windows.Forms.CheckBox()
        Me.ckBrokerageStatments = New System.Windows.Forms.CheckBox()
        Me.ckAnnuityStatements = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cbRetirementAge = New System.Windows.Forms.ComboBox()
        Me.txtDob = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblClientAge = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblSpouseAge = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbSRetirementAge = New System.Windows.Forms.ComboBox()
        Me.txtSFirstName = New System.Windows.Forms.TextBox()
        Me.txtSDob = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtpSRetirementDate = New System.Windows.Forms.DateTimePicker()
        Me.txtSLastName = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(7, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client First && Last Name"
        '
        'txtFirstName
        '
        Me.txtFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtFirstName.Location = New System.Drawing.Point(160, 10)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(130, 20)
        Me.txtFirstName.TabIndex = 1
        '
        'txtLastName
        '
        Me.txtLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtLastName.Location = New System.Drawing.Point(300, 10)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(146, 20)
        Me.txtLastName.TabIndex = 2
        '
        'lblDOB
        '
        Me.lblDOB.AutoEllipsis = True
        Me.lblDOB.AutoSize = True
        Me.lblDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDOB.Location = New System.Drawing.Point(7, 42)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(68, 13)
        Me.lblDOB.TabIndex = 5
        Me.lblDOB.Text = "Date Of Birth"
        '
        'lblRetirementDate
        '
        Me.lblRetirementDate.AutoEllipsis = True
        Me.lblRetirementDate.AutoSize = True
        Me.lblRetirementDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRetirementDate.Location = New System.Drawing.Point(6, 67)
        Me.lblRetirementDate.Name = "lblRetirementDate"
        Me.lblRetirementDate.Size = New System.Drawing.Size(80, 13)
        Me.lblRetirementDate.TabIndex = 9
        Me.lblRetirementDate.Text = "Retirement Age"
        '
        'lblComment
        '
        Me.lblComment.AutoEllipsis = True
        Me.lblComment.AutoSize = True
        Me.lblComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblComment.Location = New System.Drawing.Point(13, 314)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(51, 13)
        Me.lblComment.TabIndex = 9
        Me.lblComment.Text = "Comment"
        '
        'dtpRetirementDate
        '
        Me.dtpRetirementDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.dtpRetirementDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRetirementDate.Location = New System.Drawing.Point(240, 62)
        Me.dtpRetirementDate.Name = "dtpRetirementDate"
        Me.dtpRetirementDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpRetirementDate.TabIndex = 19
        '
        'txtComment
        '
        Me.txtComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtComment.Location = New System.Drawing.Point(112, 311)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(619, 76)
        Me.txtComment.TabIndex = 20
        Me.txtComment.Text = ""
        '
        'lblConcerns
        '
        Me.lblConcerns.AutoEllipsis = True
        Me.lblConcerns.AutoSize = True
        Me.lblConcerns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblConcerns.Location = New System.Drawing.Point(9, 402)
        Me.lblConcerns.Name = "lblConcerns"
        Me.lblConcerns.Size = New System.Drawing.Size(86, 26)
        Me.lblConcerns.TabIndex = 9
        Me.lblConcerns.Text = "Primary Financial" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Concerns"
        '
        'txtFinancialConcerns
        '
        Me.txtFinancialConcerns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtFinancialConcerns.Location = New System.Drawing.Point(112, 393)
        Me.txtFinancialConcerns.Name = "txtFinancialConcerns"
        Me.txtFinancialConcerns.Size = New System.Drawing.Size(619, 76)
        Me.txtFinancialConcerns.TabIndex = 21
        Me.txtFinancialConcerns.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckLastYearsTaxReturn)
        Me.GroupBox1.Controls.Add(Me.ckLifeInsurancePolicies)
        Me.GroupBox1.Controls.Add(Me.ckRetirementAccountStatements)
        Me.GroupBox1.Controls.Add(Me.ckSocialSecurityStatement)
        Me.GroupBox1.Controls.Add(Me.ckMutualFundStatements)
        Me.GroupBox1.Controls.Add(Me.ckBrokerageStatments)
        Me.GroupBox1.Controls.Add(Me.ckAnnuityStatements)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(531, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 201)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appointment Checklist"
        '
        'ckLastYearsTaxReturn
        '
        Me.ckLastYearsTaxReturn.AutoSize = True
        Me.ckLastYearsTaxReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckLastYearsTaxReturn.Location = New System.Drawing.Point(6, 145)
        Me.ckLastYearsTaxReturn.Name = "ckLastYearsTaxReturn"
        Me.ckLastYearsTaxReturn.Size = New System.Drawing.Size(132, 17)
        Me.ckLastYearsTaxReturn.TabIndex = 7
        Me.ckLastYearsTaxReturn.Text = "Last Years Tax Return"
        Me.ckLastYearsTaxReturn.UseVisualStyleBackColor = True
        '
        'ckLifeInsurancePolicies
        '
        Me.ckLifeInsurancePolicies.AutoSize = True
        Me.ckLifeInsurancePolicies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckLifeInsurancePolicies.Location = New System.Drawing.Point(6, 124)
        Me.ckLifeInsurancePolicies.Name = "ckLifeInsurancePolicies"
        Me.ckLifeInsurancePolicies.Size = New System.Drawing.Size(132, 17)
        Me.ckLifeInsurancePolicies.TabIndex = 6
        Me.ckLifeInsurancePolicies.Text = "Life Insurance Policies"
        Me.ckLifeInsurancePolicies.UseVisualStyleBackColor = True
        '
        'ckRetirementAccountStatements
        '
        Me.ckRetirementAccountStatements.AutoSize = True
        Me.ckRetirementAccountStatements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckRetirementAccountStatements.Location = New System.Drawing.Point(6, 103)
        Me.ckRetirementAccountStatements.Name = "ckRetirementAccountStatements"
        Me.ckRetirementAccountStatements.Size = New System.Drawing.Size(176, 17)
        Me.ckRetirementAccountStatements.TabIndex = 5
        Me.ckRetirementAccountStatements.Text = "Retirement Account Statements"
        Me.ckRetirementAccountStatements.UseVisualStyleBackColor = True
        '
        'ckSocialSecurityStatement
        '
        Me.ckSocialSecurityStatement.AutoSize = True
        Me.ckSocialSecurityStatement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckSocialSecurityStatement.Location = New System.Drawing.Point(6, 82)
        Me.ckSocialSecurityStatement.Name = "ckSocialSecurityStatement"
        Me.ckSocialSecurityStatement.Size = New System.Drawing.Size(147, 17)
        Me.ckSocialSecurityStatement.TabIndex = 4
        Me.ckSocialSecurityStatement.Text = "Social Security Statement"
        Me.ckSocialSecurityStatement.UseVisualStyleBackColor = True
        '
        'ckMutualFundStatements
        '
        Me.ckMutualFundStatements.AutoSize = True
        Me.ckMutualFundStatements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckMutualFundStatements.Location = New System.Drawing.Point(6, 61)
        Me.ckMutualFundStatements.Name = "ckMutualFundStatements"
        Me.ckMutualFundStatements.Size = New System.Drawing.Size(141, 17)
        Me.ckMutualFundStatements.TabIndex = 3
        Me.ckMutualFundStatements.Text = "Mutual Fund Statements"
        Me.ckMutualFundStatements.UseVisualStyleBackColor = True
        '
        'ckBrokerageStatments
        '
        Me.ckBrokerageStatments.AutoSize = True
        Me.ckBrokerageStatments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckBrokerageStatments.Location = New System.Drawing.Point(6, 40)
        Me.ckBrokerageStatments.Name = "ckBrokerageStatments"
        Me.ckBrokerageStatments.Size = New System.Drawing.Size(125, 17)
        Me.ckBrokerageStatments.TabIndex = 2
        Me.ckBrokerageStatments.Text = "Brokerage Statments"
        Me.ckBrokerageStatments.UseVisualStyleBackColor = True
        '
        'ckAnnuityStatements
        '
        Me.ckAnnuityStatements.AutoSize = True
        Me.ckAnnuityStatements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ckAnnuityStatements.Location = New System.Drawing.Point(6, 19)
        Me.ckAnnuityStatements.Name = "ckAnnuityStatements"
        Me.ckAnnuityStatements.Size = New System.Drawing.Size(117, 17)
        Me.ckAnnuityStatements.TabIndex = 1
        Me.ckAnnuityStatements.Text = "Annuity Statements"
        Me.ckAnnuityStatements.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCancel.Location = New System.Drawing.Point(278, 478)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(69, 28)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnClose.Location = New System.Drawing.Point(379, 478)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(69, 28)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(177, 478)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(69, 28)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'cbRetirementAge
        '
        Me.cbRetirementAge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbRetirementAge.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbRetirementAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbRetirementAge.FormattingEnabled = True
        Me.cbRetirementAge.Items.AddRange(New Object() {"60", "62", "65", "70", "72", "75", "78", "80"})
        Me.cbRetirementAge.Location = New System.Drawing.Point(159, 61)
        Me.cbRetirementAge.Name = "cbRetirementAge"
        Me.cbRetirementAge.Size = New System.Drawing.Size(63, 21)
        Me.cbRetirementAge.TabIndex = 18
        '
        'txtDob
        '
        Me.txtDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtDob.Location = New System.Drawing.Point(160, 36)
        Me.txtDob.Name = "txtDob"
        Me.txtDob.Size = New System.Drawing.Size(97, 20)
        Me.txtDob.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblClientAge)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cbRetirementAge)
        Me.Panel1.Controls.Add(Me.txtFirstName)
        Me.Panel1.Controls.Add(Me.txtDob)
        Me.Panel1.Controls.Add(Me.lblRetirementDate)
        Me.Panel1.Controls.Add(Me.dtpRetirementDate)
        Me.Panel1.Controls.Add(Me.txtLastName)
        Me.Panel1.Controls.Add(Me.lblDOB)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel1.Location = New System.Drawing.Point(16, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(481, 99)
        Me.Panel1.TabIndex = 26
        '
        'lblClientAge
        '
        Me.lblClientAge.AutoEllipsis = True
        Me.lblClientAge.AutoSize = True
        Me.lblClientAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClientAge.Location = New System.Drawing.Point(274, 39)
        Me.lblClientAge.Name = "lblClientAge"
        Me.lblClientAge.Size = New System.Drawing.Size(61, 13)
        Me.lblClientAge.TabIndex = 20
        Me.lblClientAge.Text = "ClientAge"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.lblSpouseAge)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.cbSRetirementAge)
        Me.Panel2.Controls.Add(Me.txtSFirstName)
        Me.Panel2.Controls.Add(Me.txtSDob)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.dtpSRetirementDate)
        Me.Panel2.Controls.Add(Me.txtSLastName)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel2.Location = New System.Drawing.Point(16, 204)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(481, 93)
        Me.Panel2.TabIndex = 26
        Me.Panel2.Tag = ""
        '
        'lblSpouseAge
        '
        Me.lblSpouseAge.AutoEllipsis = True
        Me.lblSpouseAge.AutoSize = True
        Me.lblSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSpouseAge.Location = New System.Drawing.Point(283, 39)
        Me.lblSpouseAge.Name = "lblSpouseAge"
        Me.lblSpouseAge.Size = New System.Drawing.Size(71, 13)
        Me.lblSpouseAge.TabIndex = 20
        Me.lblSpouseAge.Text = "SpouseAge"
        '
        'Label5
        '
        Me.Label5.AutoEllipsis = True
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(7, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Spouse's First && Last Name"
        '
        'cbSRetirementAge
        '
        Me.cbSRetirementAge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbSRetirementAge.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSRetirementAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSRetirementAge.FormattingEnabled = True
        Me.cbSRetirementAge.Items.AddRange(New Object() {"60", "62", "65", "70", "72", "75", "78", "80"})
        Me.cbSRetirementAge.Location = New System.Drawing.Point(169, 61)
        Me.cbSRetirementAge.Name = "cbSRetirementAge"
        Me.cbSRetirementAge.Size = New System.Drawing.Size(63, 21)
        Me.cbSRetirementAge.TabIndex = 18
        '
        'txtSFirstName
        '
        Me.txtSFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtSFirstName.Location = New System.Drawing.Point(169, 10)
        Me.txtSFirstName.Name = "txtSFirstName"
        Me.txtSFirstName.Size = New System.Drawing.Size(130, 20)
        Me.txtSFirstName.TabIndex = 1
        '
        'txtSDob
        '
        Me.txtSDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtSDob.Location = New System.Drawing.Point(169, 36)
        Me.txtSDob.Name = "txtSDob"
        Me.txtSDob.Size = New System.Drawing.Size(97, 20)
        Me.txtSDob.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoEllipsis = True
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(7, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Retirement Age"
        '
        'dtpSRetirementDate
        '
        Me.dtpSRetirementDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.dtpSRetirementDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSRetirementDate.Location = New System.Drawing.Point(250, 62)
        Me.dtpSRetirementDate.Name = "dtpSRetirementDate"
        Me.dtpSRetirementDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpSRetirementDate.TabIndex = 19
        '
        'txtSLastName
        '
        Me.txtSLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtSLastName.Location = New System.Drawing.Point(300, 10)
        Me.txtSLastName.Name = "txtSLastName"
        Me.txtSLastName.Size = New System.Drawing.Size(146, 20)
        Me.txtSLastName.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoEllipsis = True
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(7, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Date Of Birth"
        '
        'Label19
        '
        Me.Label19.AutoEllipsis = True
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(17, 188)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 13)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "Spouse Information"
        '
        'Label20
        '
        Me.Label20.AutoEllipsis = True
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(17, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 13)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Client Information"
        '
        'ClientInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblConcerns)
        Me.Controls.Add(Me.txtFinancialConcerns)
        Me.Controls.Add(Me.txtComment)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ClientInfoForm"
        Me.Text = "Retire Now - Client Information Form"
        Me.Controls.SetChildIndex(Me.txtComment, 0)
        Me.Controls.SetChildIndex(Me.txtFinancialConcerns, 0)
        Me.Controls.SetChildIndex(Me.lblConcerns, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.lblComment, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblDOB As System.Windows.Forms.Label
    Friend WithEvents lblRetirementDate As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents dtpRetirementDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtComment As System.Windows.Forms.RichTextBox
    Friend WithEvents lblConcerns As System.Windows.Forms.Label
    Friend WithEvents txtFinancialConcerns As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ckLastYearsTaxReturn As System.Windows.Forms.CheckBox
    Friend WithEvents ckLifeInsurancePolicies As System.Windows.Forms.CheckBox
    Friend WithEvents ckRetirementAccountStatements As System.Windows.Forms.CheckBox
    Friend WithEvents ckSocialSecurityStatement As System.Windows.Forms.CheckBox
    Friend WithEvents ckMutualFundStatements As System.Windows.Forms.CheckBox
    Friend WithEvents ckBrokerageStatments As System.Windows.Forms.CheckBox
    Friend WithEvents ckAnnuityStatements As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cbRetirementAge As System.Windows.Forms.ComboBox
    Friend WithEvents txtDob As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbSRetirementAge As System.Windows.Forms.ComboBox
    Friend WithEvents txtSFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpSRetirementDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSDob As System.Windows.Forms.TextBox
    Friend WithEvents lblClientAge As System.Windows.Forms.Label
    Friend WithEvents lblSpouseAge As System.Windows.Forms.Label

End Class
