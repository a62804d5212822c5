<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncomeFromAssetUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblIncomeRiderValue = New System.Windows.Forms.Label()
        Me.lblIncomeRiderValueLable = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cbCOLAPct = New System.Windows.Forms.ComboBox()
        Me.cbCOLA = New System.Windows.Forms.ComboBox()
        Me.lblCOLAPCT = New System.Windows.Forms.Label()
        Me.lblCOLA = New System.Windows.Forms.Label()
        Me.cbPayoutPct = New System.Windows.Forms.ComboBox()
        Me.cbSurvivorshipPct = New System.Windows.Forms.ComboBox()
        Me.cbRollUpPct = New System.Windows.Forms.ComboBox()
        Me.cbSurvivorshipHow = New System.Windows.Forms.ComboBox()
        Me.cbBonusPct = New System.Windows.Forms.ComboBox()
        Me.cbRollUpHow = New System.Windows.Forms.ComboBox()
        Me.lblSurvivorship = New System.Windows.Forms.Label()
        Me.cbBonus = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRollUp = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRollUpPct = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblBonusPct = New System.Windows.Forms.Label()
        Me.lblBonus = New System.Windows.Forms.Label()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.txtDeposit = New System.Windows.Forms.TextBox()
        Me.lblDeposit = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbOwner = New System.Windows.Forms.ComboBox()
        Me.YearsDeferredCbo1 = New cslib.YearsDeferredCbo()
        Me.cbSource = New System.Windows.Forms.ComboBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblIncomeRiderValue
        '
        Me.lblIncomeRiderValue.AutoEllipsis = True
        Me.lblIncomeRiderValue.AutoSize = True
        Me.lblIncomeRiderValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblIncomeRiderValue.Location = New System.Drawing.Point(146, 168)
        Me.lblIncomeRiderValue.Name = "lblIncomeRiderValue"
        Me.lblIncomeRiderValue.Size = New System.Drawing.Size(190, 13)
        Me.lblIncomeRiderValue.TabIndex = 49
        Me.lblIncomeRiderValue.Text = "Income Asset Payout Value Calculated"
        '
        'lblIncomeRiderValueLable
        '
        Me.lblIncomeRiderValueLable.AutoEllipsis = True
        Me.lblIncomeRiderValueLable.AutoSize = True
        Me.lblIncomeRiderValueLable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblIncomeRiderValueLable.Location = New System.Drawing.Point(3, 168)
        Me.lblIncomeRiderValueLable.Name = "lblIncomeRiderValueLable"
        Me.lblIncomeRiderValueLable.Size = New System.Drawing.Size(137, 13)
        Me.lblIncomeRiderValueLable.TabIndex = 50
        Me.lblIncomeRiderValueLable.Text = "Income Asset Payout Value"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCancel.Location = New System.Drawing.Point(234, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(138, 294)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(76, 24)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cbCOLAPct
        '
        Me.cbCOLAPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLAPct.FormatString = "P"
        Me.cbCOLAPct.FormattingEnabled = True
        Me.cbCOLAPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "Or type the value you want"})
        Me.cbCOLAPct.Location = New System.Drawing.Point(245, 247)
        Me.cbCOLAPct.Name = "cbCOLAPct"
        Me.cbCOLAPct.Size = New System.Drawing.Size(65, 21)
        Me.cbCOLAPct.TabIndex = 12
        '
        'cbCOLA
        '
        Me.cbCOLA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCOLA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLA.FormattingEnabled = True
        Me.cbCOLA.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbCOLA.Location = New System.Drawing.Point(143, 247)
        Me.cbCOLA.Name = "cbCOLA"
        Me.cbCOLA.Size = New System.Drawing.Size(74, 21)
        Me.cbCOLA.TabIndex = 11
        Me.cbCOLA.Text = "No"
        '
        'lblCOLAPCT
        '
        Me.lblCOLAPCT.AutoEllipsis = True
        Me.lblCOLAPCT.AutoSize = True
        Me.lblCOLAPCT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLAPCT.Location = New System.Drawing.Point(322, 250)
        Me.lblCOLAPCT.Name = "lblCOLAPCT"
        Me.lblCOLAPCT.Size = New System.Drawing.Size(71, 13)
        Me.lblCOLAPCT.TabIndex = 40
        Me.lblCOLAPCT.Text = "COLA % Year"
        '
        'lblCOLA
        '
        Me.lblCOLA.AutoEllipsis = True
        Me.lblCOLA.AutoSize = True
        Me.lblCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLA.Location = New System.Drawing.Point(3, 250)
        Me.lblCOLA.Name = "lblCOLA"
        Me.lblCOLA.Size = New System.Drawing.Size(35, 13)
        Me.lblCOLA.TabIndex = 41
        Me.lblCOLA.Text = "COLA"
        '
        'cbPayoutPct
        '
        Me.cbPayoutPct.DropDownWidth = 175
        Me.cbPayoutPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbPayoutPct.FormatString = "P"
        Me.cbPayoutPct.FormattingEnabled = True
        Me.cbPayoutPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "Or type the value you want"})
        Me.cbPayoutPct.Location = New System.Drawing.Point(143, 193)
        Me.cbPayoutPct.Name = "cbPayoutPct"
        Me.cbPayoutPct.Size = New System.Drawing.Size(74, 21)
        Me.cbPayoutPct.TabIndex = 8
        '
        'cbSurvivorshipPct
        '
        Me.cbSurvivorshipPct.DropDownWidth = 175
        Me.cbSurvivorshipPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivorshipPct.FormattingEnabled = True
        Me.cbSurvivorshipPct.Items.AddRange(New Object() {"25%", "50%", "75%", "80%", "100%", "Or type the value you want"})
        Me.cbSurvivorshipPct.Location = New System.Drawing.Point(245, 219)
        Me.cbSurvivorshipPct.Name = "cbSurvivorshipPct"
        Me.cbSurvivorshipPct.Size = New System.Drawing.Size(65, 21)
        Me.cbSurvivorshipPct.TabIndex = 10
        '
        'cbRollUpPct
        '
        Me.cbRollUpPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbRollUpPct.FormattingEnabled = True
        Me.cbRollUpPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "8.00%", "9.00%", "10.00%", "Or type the value you want"})
        Me.cbRollUpPct.Location = New System.Drawing.Point(244, 136)
        Me.cbRollUpPct.Name = "cbRollUpPct"
        Me.cbRollUpPct.Size = New System.Drawing.Size(65, 21)
        Me.cbRollUpPct.TabIndex = 7
        '
        'cbSurvivorshipHow
        '
        Me.cbSurvivorshipHow.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbSurvivorshipHow.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSurvivorshipHow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivorshipHow.FormattingEnabled = True
        Me.cbSurvivorshipHow.Items.AddRange(New Object() {"Individual", "Joint"})
        Me.cbSurvivorshipHow.Location = New System.Drawing.Point(143, 220)
        Me.cbSurvivorshipHow.Name = "cbSurvivorshipHow"
        Me.cbSurvivorshipHow.Size = New System.Drawing.Size(74, 21)
        Me.cbSurvivorshipHow.TabIndex = 9
        Me.cbSurvivorshipHow.Text = "Joint"
        '
        'cbBonusPct
        '
        Me.cbBonusPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbBonusPct.FormatString = "P"
        Me.cbBonusPct.FormattingEnabled = True
        Me.cbBonusPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "Or type the value you want"})
        Me.cbBonusPct.Location = New System.Drawing.Point(244, 83)
        Me.cbBonusPct.Name = "cbBonusPct"
        Me.cbBonusPct.Size = New System.Drawing.Size(65, 21)
        Me.cbBonusPct.TabIndex = 4
        '
        'cbRollUpHow
        '
        Me.cbRollUpHow.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbRollUpHow.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbRollUpHow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbRollUpHow.FormattingEnabled = True
        Me.cbRollUpHow.Items.AddRange(New Object() {"Compound", "Simple"})
        Me.cbRollUpHow.Location = New System.Drawing.Point(143, 136)
        Me.cbRollUpHow.Name = "cbRollUpHow"
        Me.cbRollUpHow.Size = New System.Drawing.Size(74, 21)
        Me.cbRollUpHow.TabIndex = 6
        Me.cbRollUpHow.Text = "Compound"
        '
        'lblSurvivorship
        '
        Me.lblSurvivorship.AutoEllipsis = True
        Me.lblSurvivorship.AutoSize = True
        Me.lblSurvivorship.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSurvivorship.Location = New System.Drawing.Point(3, 223)
        Me.lblSurvivorship.Name = "lblSurvivorship"
        Me.lblSurvivorship.Size = New System.Drawing.Size(65, 13)
        Me.lblSurvivorship.TabIndex = 32
        Me.lblSurvivorship.Text = "Survivorship"
        '
        'cbBonus
        '
        Me.cbBonus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbBonus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbBonus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbBonus.FormattingEnabled = True
        Me.cbBonus.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbBonus.Location = New System.Drawing.Point(143, 82)
        Me.cbBonus.Name = "cbBonus"
        Me.cbBonus.Size = New System.Drawing.Size(74, 21)
        Me.cbBonus.TabIndex = 3
        Me.cbBonus.Text = "No"
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(3, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Payout %"
        '
        'lblRollUp
        '
        Me.lblRollUp.AutoEllipsis = True
        Me.lblRollUp.AutoSize = True
        Me.lblRollUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRollUp.Location = New System.Drawing.Point(3, 139)
        Me.lblRollUp.Name = "lblRollUp"
        Me.lblRollUp.Size = New System.Drawing.Size(72, 13)
        Me.lblRollUp.TabIndex = 34
        Me.lblRollUp.Text = "Asset Feature"
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(322, 222)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "% to Survivor"
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(241, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Begins on Start Year"
        '
        'lblRollUpPct
        '
        Me.lblRollUpPct.AutoEllipsis = True
        Me.lblRollUpPct.AutoSize = True
        Me.lblRollUpPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRollUpPct.Location = New System.Drawing.Point(322, 139)
        Me.lblRollUpPct.Name = "lblRollUpPct"
        Me.lblRollUpPct.Size = New System.Drawing.Size(107, 13)
        Me.lblRollUpPct.TabIndex = 30
        Me.lblRollUpPct.Text = "Asset Growth Rate %"
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(3, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Years of Deferral"
        '
        'lblBonusPct
        '
        Me.lblBonusPct.AutoEllipsis = True
        Me.lblBonusPct.AutoSize = True
        Me.lblBonusPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblBonusPct.Location = New System.Drawing.Point(321, 86)
        Me.lblBonusPct.Name = "lblBonusPct"
        Me.lblBonusPct.Size = New System.Drawing.Size(48, 13)
        Me.lblBonusPct.TabIndex = 29
        Me.lblBonusPct.Text = "Bonus %"
        '
        'lblBonus
        '
        Me.lblBonus.AutoEllipsis = True
        Me.lblBonus.AutoSize = True
        Me.lblBonus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblBonus.Location = New System.Drawing.Point(3, 86)
        Me.lblBonus.Name = "lblBonus"
        Me.lblBonus.Size = New System.Drawing.Size(37, 13)
        Me.lblBonus.TabIndex = 31
        Me.lblBonus.Text = "Bonus"
        '
        'lblOwner
        '
        Me.lblOwner.AutoEllipsis = True
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblOwner.Location = New System.Drawing.Point(3, 5)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(38, 13)
        Me.lblOwner.TabIndex = 23
        Me.lblOwner.Text = "Owner"
        '
        'txtDeposit
        '
        Me.txtDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDeposit.Location = New System.Drawing.Point(143, 57)
        Me.txtDeposit.MaxLength = 15
        Me.txtDeposit.Name = "txtDeposit"
        Me.txtDeposit.Size = New System.Drawing.Size(147, 20)
        Me.txtDeposit.TabIndex = 2
        '
        'lblDeposit
        '
        Me.lblDeposit.AutoEllipsis = True
        Me.lblDeposit.AutoSize = True
        Me.lblDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDeposit.Location = New System.Drawing.Point(3, 60)
        Me.lblDeposit.Name = "lblDeposit"
        Me.lblDeposit.Size = New System.Drawing.Size(43, 13)
        Me.lblDeposit.TabIndex = 22
        Me.lblDeposit.Text = "Deposit"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label5
        '
        Me.Label5.AutoEllipsis = True
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(3, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Title / Description"
        '
        'cbOwner
        '
        Me.cbOwner.FormattingEnabled = True
        Me.cbOwner.Location = New System.Drawing.Point(143, 4)
        Me.cbOwner.Name = "cbOwner"
        Me.cbOwner.Size = New System.Drawing.Size(257, 21)
        Me.cbOwner.TabIndex = 51
        '
        'YearsDeferredCbo1
        '
        Me.YearsDeferredCbo1.ErrorColor = System.Drawing.Color.Empty
        Me.YearsDeferredCbo1.ErrorProvider = Nothing
        Me.YearsDeferredCbo1.FormattingEnabled = True
        Me.YearsDeferredCbo1.Location = New System.Drawing.Point(143, 109)
        Me.YearsDeferredCbo1.Name = "YearsDeferredCbo1"
        Me.YearsDeferredCbo1.Size = New System.Drawing.Size(74, 21)
        Me.YearsDeferredCbo1.TabIndex = 5
        Me.YearsDeferredCbo1.Text = "0 (2015)"
        '
        'cbSource
        '
        Me.cbSource.FormattingEnabled = True
        Me.cbSource.Location = New System.Drawing.Point(143, 30)
        Me.cbSource.Name = "cbSource"
        Me.cbSource.Size = New System.Drawing.Size(257, 21)
        Me.cbSource.TabIndex = 53
        '
        'IncomeFromAssetUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbSource)
        Me.Controls.Add(Me.cbOwner)
        Me.Controls.Add(Me.YearsDeferredCbo1)
        Me.Controls.Add(Me.lblIncomeRiderValue)
        Me.Controls.Add(Me.lblIncomeRiderValueLable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cbCOLAPct)
        Me.Controls.Add(Me.cbCOLA)
        Me.Controls.Add(Me.lblCOLAPCT)
        Me.Controls.Add(Me.lblCOLA)
        Me.Controls.Add(Me.cbPayoutPct)
        Me.Controls.Add(Me.cbSurvivorshipPct)
        Me.Controls.Add(Me.cbRollUpPct)
        Me.Controls.Add(Me.cbSurvivorshipHow)
        Me.Controls.Add(Me.cbBonusPct)
        Me.Controls.Add(Me.cbRollUpHow)
        Me.Controls.Add(Me.lblSurvivorship)
        Me.Controls.Add(Me.cbBonus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRollUp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRollUpPct)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblBonusPct)
        Me.Controls.Add(Me.lblBonus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblOwner)
        Me.Controls.Add(Me.txtDeposit)
        Me.Controls.Add(Me.lblDeposit)
        Me.Name = "IncomeFromAssetUC"
        Me.Size = New System.Drawing.Size(482, 333)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblIncomeRiderValue As System.Windows.Forms.Label
    Friend WithEvents lblIncomeRiderValueLable As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cbCOLAPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbCOLA As System.Windows.Forms.ComboBox
    Friend WithEvents lblCOLAPCT As System.Windows.Forms.Label
    Friend WithEvents lblCOLA As System.Windows.Forms.Label
    Friend WithEvents cbPayoutPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbSurvivorshipPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbRollUpPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbSurvivorshipHow As System.Windows.Forms.ComboBox
    Friend WithEvents cbBonusPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbRollUpHow As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurvivorship As System.Windows.Forms.Label
    Friend WithEvents cbBonus As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRollUp As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRollUpPct As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblBonusPct As System.Windows.Forms.Label
    Friend WithEvents lblBonus As System.Windows.Forms.Label
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents txtDeposit As System.Windows.Forms.TextBox
    Friend WithEvents lblDeposit As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents YearsDeferredCbo1 As cslib.YearsDeferredCbo
    Friend WithEvents cbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents cbSource As System.Windows.Forms.ComboBox

End Class
