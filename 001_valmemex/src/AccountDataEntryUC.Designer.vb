<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountDataEntryUC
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
        Me.cbYearEnd = New valmemex.cslib.YearAgeCbo()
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
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblStartYear = New System.Windows.Forms.Label()
        Me.cbSource = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbOwner = New System.Windows.Forms.ComboBox()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cbYearEnd
        '
        Me.cbYearEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbYearEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbYearEnd.FormattingEnabled = True
        Me.cbYearEnd.Location = New System.Drawing.Point(270, 54)
        Me.cbYearEnd.Name = "cbYearEnd"
        Me.cbYearEnd.Size = New System.Drawing.Size(121, 21)
        Me.cbYearEnd.TabIndex = 32
        Me.cbYearEnd.Year = 9999
        '
        'cbStartYear
        '
        Me.cbStartYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStartYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbStartYear.FormattingEnabled = True
        Me.cbStartYear.Location = New System.Drawing.Point(91, 54)
        Me.cbStartYear.Name = "cbStartYear"
        Me.cbStartYear.Size = New System.Drawing.Size(115, 21)
        Me.cbStartYear.TabIndex = 31
        Me.cbStartYear.Year = 9999
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCancel.Location = New System.Drawing.Point(176, 173)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(64, 173)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(76, 24)
        Me.btnSave.TabIndex = 29
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtAmount
        '
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtAmount.Location = New System.Drawing.Point(91, 133)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(136, 20)
        Me.txtAmount.TabIndex = 28
        '
        'cbSurvivorPct
        '
        Me.cbSurvivorPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivorPct.FormattingEnabled = True
        Me.cbSurvivorPct.Items.AddRange(New Object() {"25%", "50%", "75%", "80%", "100%", "Or type the value you want"})
        Me.cbSurvivorPct.Location = New System.Drawing.Point(162, 105)
        Me.cbSurvivorPct.Name = "cbSurvivorPct"
        Me.cbSurvivorPct.Size = New System.Drawing.Size(65, 21)
        Me.cbSurvivorPct.TabIndex = 27
        '
        'cbSurvivor
        '
        Me.cbSurvivor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSurvivor.FormattingEnabled = True
        Me.cbSurvivor.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbSurvivor.Location = New System.Drawing.Point(91, 104)
        Me.cbSurvivor.Name = "cbSurvivor"
        Me.cbSurvivor.Size = New System.Drawing.Size(65, 21)
        Me.cbSurvivor.TabIndex = 26
        Me.cbSurvivor.Text = "No"
        '
        'cbCOLAPct
        '
        Me.cbCOLAPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLAPct.FormattingEnabled = True
        Me.cbCOLAPct.Items.AddRange(New Object() {"1.00%", "2.00%", "3.00%", "4.00%", "5.00%", "6.00%", "7.00%", "Or type the value you want"})
        Me.cbCOLAPct.Location = New System.Drawing.Point(162, 81)
        Me.cbCOLAPct.Name = "cbCOLAPct"
        Me.cbCOLAPct.Size = New System.Drawing.Size(65, 21)
        Me.cbCOLAPct.TabIndex = 25
        '
        'lblSurvPct
        '
        Me.lblSurvPct.AutoEllipsis = True
        Me.lblSurvPct.AutoSize = True
        Me.lblSurvPct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSurvPct.Location = New System.Drawing.Point(236, 111)
        Me.lblSurvPct.Name = "lblSurvPct"
        Me.lblSurvPct.Size = New System.Drawing.Size(102, 13)
        Me.lblSurvPct.TabIndex = 15
        Me.lblSurvPct.Text = "% to benefit survivor"
        '
        'cbCOLA
        '
        Me.cbCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCOLA.FormattingEnabled = True
        Me.cbCOLA.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbCOLA.Location = New System.Drawing.Point(91, 80)
        Me.cbCOLA.Name = "cbCOLA"
        Me.cbCOLA.Size = New System.Drawing.Size(65, 21)
        Me.cbCOLA.TabIndex = 24
        Me.cbCOLA.Text = "No"
        '
        'lblCOLAPCT
        '
        Me.lblCOLAPCT.AutoEllipsis = True
        Me.lblCOLAPCT.AutoSize = True
        Me.lblCOLAPCT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLAPCT.Location = New System.Drawing.Point(236, 87)
        Me.lblCOLAPCT.Name = "lblCOLAPCT"
        Me.lblCOLAPCT.Size = New System.Drawing.Size(71, 13)
        Me.lblCOLAPCT.TabIndex = 16
        Me.lblCOLAPCT.Text = "COLA % Year"
        '
        'lblCOLA
        '
        Me.lblCOLA.AutoEllipsis = True
        Me.lblCOLA.AutoSize = True
        Me.lblCOLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCOLA.Location = New System.Drawing.Point(6, 87)
        Me.lblCOLA.Name = "lblCOLA"
        Me.lblCOLA.Size = New System.Drawing.Size(35, 13)
        Me.lblCOLA.TabIndex = 17
        Me.lblCOLA.Text = "COLA"
        '
        'lblSurvivor
        '
        Me.lblSurvivor.AutoEllipsis = True
        Me.lblSurvivor.AutoSize = True
        Me.lblSurvivor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSurvivor.Location = New System.Drawing.Point(6, 111)
        Me.lblSurvivor.Name = "lblSurvivor"
        Me.lblSurvivor.Size = New System.Drawing.Size(82, 13)
        Me.lblSurvivor.TabIndex = 13
        Me.lblSurvivor.Text = "Survivor Benefit"
        '
        'lblAmount
        '
        Me.lblAmount.AutoEllipsis = True
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblAmount.Location = New System.Drawing.Point(6, 139)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(77, 13)
        Me.lblAmount.TabIndex = 14
        Me.lblAmount.Text = "Montly Amount"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoEllipsis = True
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblEndDate.Location = New System.Drawing.Point(215, 57)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(51, 13)
        Me.lblEndDate.TabIndex = 18
        Me.lblEndDate.Text = "End Year"
        '
        'lblStartYear
        '
        Me.lblStartYear.AutoEllipsis = True
        Me.lblStartYear.AutoSize = True
        Me.lblStartYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblStartYear.Location = New System.Drawing.Point(6, 57)
        Me.lblStartYear.Name = "lblStartYear"
        Me.lblStartYear.Size = New System.Drawing.Size(54, 13)
        Me.lblStartYear.TabIndex = 22
        Me.lblStartYear.Text = "Start Year"
        '
        'cbSource
        '
        Me.cbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbSource.FormattingEnabled = True
        Me.cbSource.Items.AddRange(New Object() {"Employment Income", "Pension", "Rental Income", "Social Security", "Or type in any value you want"})
        Me.cbSource.Location = New System.Drawing.Point(91, 26)
        Me.cbSource.Name = "cbSource"
        Me.cbSource.Size = New System.Drawing.Size(189, 21)
        Me.cbSource.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(6, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Source"
        '
        'cbOwner
        '
        Me.cbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbOwner.FormattingEnabled = True
        Me.cbOwner.Location = New System.Drawing.Point(91, -1)
        Me.cbOwner.Name = "cbOwner"
        Me.cbOwner.Size = New System.Drawing.Size(189, 21)
        Me.cbOwner.TabIndex = 19
        '
        'lblOwner
        '
        Me.lblOwner.AutoEllipsis = True
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblOwner.Location = New System.Drawing.Point(6, 3)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(38, 13)
        Me.lblOwner.TabIndex = 20
        Me.lblOwner.Text = "Owner"
        '
        'AccountDataEntryUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbYearEnd)
        Me.Controls.Add(Me.cbStartYear)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.cbSurvivorPct)
        Me.Controls.Add(Me.cbSurvivor)
        Me.Controls.Add(Me.cbCOLAPct)
        Me.Controls.Add(Me.lblSurvPct)
        Me.Controls.Add(Me.cbCOLA)
        Me.Controls.Add(Me.lblCOLAPCT)
        Me.Controls.Add(Me.lblCOLA)
        Me.Controls.Add(Me.lblSurvivor)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblStartYear)
        Me.Controls.Add(Me.cbSource)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbOwner)
        Me.Controls.Add(Me.lblOwner)
        Me.Name = "AccountDataEntryUC"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(520, 305)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbYearEnd As valmemex.cslib.YearAgeCbo
    Friend WithEvents cbStartYear As valmemex.cslib.YearAgeCbo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents cbSurvivorPct As System.Windows.Forms.ComboBox
    Friend WithEvents cbSurvivor As System.Windows.Forms.ComboBox
    Friend WithEvents cbCOLAPct As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurvPct As System.Windows.Forms.Label
    Friend WithEvents cbCOLA As System.Windows.Forms.ComboBox
    Friend WithEvents lblCOLAPCT As System.Windows.Forms.Label
    Friend WithEvents lblCOLA As System.Windows.Forms.Label
    Friend WithEvents lblSurvivor As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents lblStartYear As System.Windows.Forms.Label
    Friend WithEvents cbSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents lblOwner As System.Windows.Forms.Label

End Class
