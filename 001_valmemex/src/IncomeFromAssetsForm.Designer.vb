<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncomeFromAssetsForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.btnCopy = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnNew = New System.Windows.Forms.Button
        Me.dgvAccountList = New System.Windows.Forms.DataGridView
        Me.dgvcbOwner = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcbSource = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvtxtAnnualAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvAccount_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.gboxAccountDetails = New System.Windows.Forms.GroupBox
        Me.lblActiveTabName = New System.Windows.Forms.Label
        Me.lblActiveTabLabel = New System.Windows.Forms.Label
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        CType(Me.dgvAccountList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCopy
        '
        Me.btnCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnCopy.Location = New System.Drawing.Point(96, 56)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(78, 27)
        Me.btnCopy.TabIndex = 7
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(12, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Account List"
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnNew.Location = New System.Drawing.Point(12, 56)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(78, 27)
        Me.btnNew.TabIndex = 6
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'dgvAccountList
        '
        Me.dgvAccountList.AllowUserToAddRows = False
        Me.dgvAccountList.AllowUserToDeleteRows = False
        Me.dgvAccountList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAccountList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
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
        Me.dgvAccountList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcbOwner, Me.dgvcbSource, Me.dgvtxtAnnualAmount, Me.dgvAccount_ID})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAccountList.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAccountList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.dgvAccountList.Location = New System.Drawing.Point(12, 111)
        Me.dgvAccountList.MultiSelect = False
        Me.dgvAccountList.Name = "dgvAccountList"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAccountList.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAccountList.RowHeadersVisible = False
        Me.dgvAccountList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAccountList.ShowCellErrors = False
        Me.dgvAccountList.ShowCellToolTips = False
        Me.dgvAccountList.ShowEditingIcon = False
        Me.dgvAccountList.ShowRowErrors = False
        Me.dgvAccountList.Size = New System.Drawing.Size(550, 186)
        Me.dgvAccountList.TabIndex = 11
        '
        'dgvcbOwner
        '
        Me.dgvcbOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgvcbOwner.HeaderText = "Owner"
        Me.dgvcbOwner.Name = "dgvcbOwner"
        Me.dgvcbOwner.ReadOnly = True
        Me.dgvcbOwner.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvcbOwner.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgvcbOwner.Width = 182
        '
        'dgvcbSource
        '
        Me.dgvcbSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvcbSource.HeaderText = "Title / Description"
        Me.dgvcbSource.Name = "dgvcbSource"
        Me.dgvcbSource.ReadOnly = True
        Me.dgvcbSource.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvcbSource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvtxtAnnualAmount
        '
        Me.dgvtxtAnnualAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle3.Format = "C2"
        Me.dgvtxtAnnualAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvtxtAnnualAmount.HeaderText = "Account Value"
        Me.dgvtxtAnnualAmount.Name = "dgvtxtAnnualAmount"
        Me.dgvtxtAnnualAmount.ReadOnly = True
        '
        'dgvAccount_ID
        '
        Me.dgvAccount_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgvAccount_ID.HeaderText = "Account_ID (not displayed)"
        Me.dgvAccount_ID.Name = "dgvAccount_ID"
        Me.dgvAccount_ID.ReadOnly = True
        Me.dgvAccount_ID.Visible = False
        Me.dgvAccount_ID.Width = 150
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnEdit.Location = New System.Drawing.Point(180, 56)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(78, 27)
        Me.btnEdit.TabIndex = 8
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnDelete.Location = New System.Drawing.Point(264, 56)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'gboxAccountDetails
        '
        Me.gboxAccountDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gboxAccountDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gboxAccountDetails.Location = New System.Drawing.Point(12, 310)
        Me.gboxAccountDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.gboxAccountDetails.Name = "gboxAccountDetails"
        Me.gboxAccountDetails.Size = New System.Drawing.Size(550, 391)
        Me.gboxAccountDetails.TabIndex = 12
        Me.gboxAccountDetails.TabStop = False
        Me.gboxAccountDetails.Text = "Details"
        '
        'lblActiveTabName
        '
        Me.lblActiveTabName.AutoEllipsis = True
        Me.lblActiveTabName.AutoSize = True
        Me.lblActiveTabName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblActiveTabName.Location = New System.Drawing.Point(415, 89)
        Me.lblActiveTabName.MaximumSize = New System.Drawing.Size(250, 0)
        Me.lblActiveTabName.MinimumSize = New System.Drawing.Size(250, 0)
        Me.lblActiveTabName.Name = "lblActiveTabName"
        Me.lblActiveTabName.Size = New System.Drawing.Size(250, 13)
        Me.lblActiveTabName.TabIndex = 13
        Me.lblActiveTabName.Text = "Active Tab Name Goes here"
        Me.lblActiveTabName.Visible = False
        '
        'lblActiveTabLabel
        '
        Me.lblActiveTabLabel.AutoEllipsis = True
        Me.lblActiveTabLabel.AutoSize = True
        Me.lblActiveTabLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblActiveTabLabel.Location = New System.Drawing.Point(344, 89)
        Me.lblActiveTabLabel.Name = "lblActiveTabLabel"
        Me.lblActiveTabLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblActiveTabLabel.TabIndex = 14
        Me.lblActiveTabLabel.Text = "Active Tab: "
        Me.lblActiveTabLabel.Visible = False
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnMoveDown.Location = New System.Drawing.Point(568, 192)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveDown.TabIndex = 16
        Me.btnMoveDown.Text = "Move Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnMoveUp.Location = New System.Drawing.Point(568, 163)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveUp.TabIndex = 17
        Me.btnMoveUp.Text = "Move Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'IncomeFromAssetsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.lblActiveTabName)
        Me.Controls.Add(Me.lblActiveTabLabel)
        Me.Controls.Add(Me.gboxAccountDetails)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.dgvAccountList)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Name = "IncomeFromAssetsForm"
        Me.Text = "Income From Assets"
        Me.Controls.SetChildIndex(Me.btnDelete, 0)
        Me.Controls.SetChildIndex(Me.btnEdit, 0)
        Me.Controls.SetChildIndex(Me.dgvAccountList, 0)
        Me.Controls.SetChildIndex(Me.btnNew, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnCopy, 0)
        Me.Controls.SetChildIndex(Me.gboxAccountDetails, 0)
        Me.Controls.SetChildIndex(Me.lblActiveTabLabel, 0)
        Me.Controls.SetChildIndex(Me.lblActiveTabName, 0)
        Me.Controls.SetChildIndex(Me.btnMoveUp, 0)
        Me.Controls.SetChildIndex(Me.btnMoveDown, 0)
        CType(Me.dgvAccountList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents dgvAccountList As System.Windows.Forms.DataGridView
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents gboxAccountDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblActiveTabName As System.Windows.Forms.Label
    Friend WithEvents lblActiveTabLabel As System.Windows.Forms.Label
    Friend WithEvents dgvcbOwner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcbSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvtxtAnnualAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvAccount_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button

End Class
