<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
    Inherits BaseForm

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
        Me.GBoxOptions = New System.Windows.Forms.GroupBox()
        Me.lblDocPath = New System.Windows.Forms.Label()
        Me.txtDocPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseDocPath = New System.Windows.Forms.Button()
        Me.lblColorsPath = New System.Windows.Forms.Label()
        Me.txtColorsPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseColors = New System.Windows.Forms.Button()
        Me.chkDebugEnabled = New System.Windows.Forms.CheckBox()
        Me.lblDebugFilename = New System.Windows.Forms.Label()
        Me.txtDebugFilename = New System.Windows.Forms.TextBox()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.txtOwner = New System.Windows.Forms.TextBox()
        Me.btnOwnerHelp = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GBoxOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBoxOptions
        '
        Me.GBoxOptions.Controls.Add(Me.lblDocPath)
        Me.GBoxOptions.Controls.Add(Me.txtDocPath)
        Me.GBoxOptions.Controls.Add(Me.btnBrowseDocPath)
        Me.GBoxOptions.Controls.Add(Me.lblColorsPath)
        Me.GBoxOptions.Controls.Add(Me.txtColorsPath)
        Me.GBoxOptions.Controls.Add(Me.btnBrowseColors)
        Me.GBoxOptions.Controls.Add(Me.chkDebugEnabled)
        Me.GBoxOptions.Controls.Add(Me.lblDebugFilename)
        Me.GBoxOptions.Controls.Add(Me.txtDebugFilename)
        Me.GBoxOptions.Controls.Add(Me.lblOwner)
        Me.GBoxOptions.Controls.Add(Me.txtOwner)
        Me.GBoxOptions.Controls.Add(Me.btnOwnerHelp)
        Me.GBoxOptions.Controls.Add(Me.btnSave)
        Me.GBoxOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GBoxOptions.Location = New System.Drawing.Point(9, 29)
        Me.GBoxOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.GBoxOptions.Name = "GBoxOptions"
        Me.GBoxOptions.Size = New System.Drawing.Size(990, 675)
        Me.GBoxOptions.TabIndex = 1
        Me.GBoxOptions.TabStop = False
        Me.GBoxOptions.Text = "Options"
        '
        'lblDocPath
        '
        Me.lblDocPath.AutoSize = True
        Me.lblDocPath.Location = New System.Drawing.Point(24, 33)
        Me.lblDocPath.Name = "lblDocPath"
        Me.lblDocPath.Size = New System.Drawing.Size(86, 13)
        Me.lblDocPath.TabIndex = 0
        Me.lblDocPath.Text = "Document folder"
        '
        'txtDocPath
        '
        Me.txtDocPath.Location = New System.Drawing.Point(158, 30)
        Me.txtDocPath.Name = "txtDocPath"
        Me.txtDocPath.Size = New System.Drawing.Size(600, 20)
        Me.txtDocPath.TabIndex = 1
        '
        'btnBrowseDocPath
        '
        Me.btnBrowseDocPath.Location = New System.Drawing.Point(764, 28)
        Me.btnBrowseDocPath.Name = "btnBrowseDocPath"
        Me.btnBrowseDocPath.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseDocPath.TabIndex = 2
        Me.btnBrowseDocPath.Text = "Browse ..."
        Me.btnBrowseDocPath.UseVisualStyleBackColor = True
        '
        'lblColorsPath
        '
        Me.lblColorsPath.AutoSize = True
        Me.lblColorsPath.Location = New System.Drawing.Point(24, 68)
        Me.lblColorsPath.Name = "lblColorsPath"
        Me.lblColorsPath.Size = New System.Drawing.Size(57, 13)
        Me.lblColorsPath.TabIndex = 3
        Me.lblColorsPath.Text = "Colours file"
        '
        'txtColorsPath
        '
        Me.txtColorsPath.Location = New System.Drawing.Point(158, 65)
        Me.txtColorsPath.Name = "txtColorsPath"
        Me.txtColorsPath.Size = New System.Drawing.Size(600, 20)
        Me.txtColorsPath.TabIndex = 4
        '
        'btnBrowseColors
        '
        Me.btnBrowseColors.Location = New System.Drawing.Point(764, 63)
        Me.btnBrowseColors.Name = "btnBrowseColors"
        Me.btnBrowseColors.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseColors.TabIndex = 5
        Me.btnBrowseColors.Text = "Browse ..."
        Me.btnBrowseColors.UseVisualStyleBackColor = True
        '
        'chkDebugEnabled
        '
        Me.chkDebugEnabled.AutoSize = True
        Me.chkDebugEnabled.Location = New System.Drawing.Point(27, 102)
        Me.chkDebugEnabled.Name = "chkDebugEnabled"
        Me.chkDebugEnabled.Size = New System.Drawing.Size(101, 17)
        Me.chkDebugEnabled.TabIndex = 6
        Me.chkDebugEnabled.Text = "Write debug log"
        Me.chkDebugEnabled.UseVisualStyleBackColor = True
        '
        'lblDebugFilename
        '
        Me.lblDebugFilename.AutoSize = True
        Me.lblDebugFilename.Location = New System.Drawing.Point(24, 138)
        Me.lblDebugFilename.Name = "lblDebugFilename"
        Me.lblDebugFilename.Size = New System.Drawing.Size(67, 13)
        Me.lblDebugFilename.TabIndex = 7
        Me.lblDebugFilename.Text = "Debug log file"
        '
        'txtDebugFilename
        '
        Me.txtDebugFilename.Location = New System.Drawing.Point(158, 135)
        Me.txtDebugFilename.Name = "txtDebugFilename"
        Me.txtDebugFilename.Size = New System.Drawing.Size(600, 20)
        Me.txtDebugFilename.TabIndex = 8
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Location = New System.Drawing.Point(24, 173)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(38, 13)
        Me.lblOwner.TabIndex = 9
        Me.lblOwner.Text = "Owner"
        '
        'txtOwner
        '
        Me.txtOwner.Location = New System.Drawing.Point(158, 170)
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.Size = New System.Drawing.Size(300, 20)
        Me.txtOwner.TabIndex = 10
        '
        'btnOwnerHelp
        '
        Me.btnOwnerHelp.Location = New System.Drawing.Point(464, 168)
        Me.btnOwnerHelp.Name = "btnOwnerHelp"
        Me.btnOwnerHelp.Size = New System.Drawing.Size(23, 23)
        Me.btnOwnerHelp.TabIndex = 11
        Me.btnOwnerHelp.Text = "?"
        Me.btnOwnerHelp.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(158, 215)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Colour files (*.xml)|*.xml"
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.GBoxOptions)
        Me.Name = "OptionsForm"
        Me.Text = "Retire Now Software - Options"
        Me.Controls.SetChildIndex(Me.GBoxOptions, 0)
        Me.GBoxOptions.ResumeLayout(False)
        Me.GBoxOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GBoxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblDocPath As System.Windows.Forms.Label
    Friend WithEvents txtDocPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseDocPath As System.Windows.Forms.Button
    Friend WithEvents lblColorsPath As System.Windows.Forms.Label
    Friend WithEvents txtColorsPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseColors As System.Windows.Forms.Button
    Friend WithEvents chkDebugEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblDebugFilename As System.Windows.Forms.Label
    Friend WithEvents txtDebugFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents txtOwner As System.Windows.Forms.TextBox
    Friend WithEvents btnOwnerHelp As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
