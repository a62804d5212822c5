<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VerifyingLicenceForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VerifyingLicenceForm))
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblLicenseStatus = New System.Windows.Forms.Label()
        Me.txtLicenceInfo = New System.Windows.Forms.TextBox()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.lblDebugging = New System.Windows.Forms.Label()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnChangeEmail = New System.Windows.Forms.Button()
        Me.NetResize1 = New Softgroup.NetResize.NetResize(Me.components)
        CType(Me.NetResize1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(13, 286)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtStatus.Size = New System.Drawing.Size(759, 280)
        Me.txtStatus.TabIndex = 0
        Me.txtStatus.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'lblLicenseStatus
        '
        Me.lblLicenseStatus.AutoSize = True
        Me.lblLicenseStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblLicenseStatus.Name = "lblLicenseStatus"
        Me.lblLicenseStatus.Size = New System.Drawing.Size(168, 13)
        Me.lblLicenseStatus.TabIndex = 1
        Me.lblLicenseStatus.Text = "Your current license information is:"
        '
        'txtLicenceInfo
        '
        Me.txtLicenceInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicenceInfo.Location = New System.Drawing.Point(15, 25)
        Me.txtLicenceInfo.Multiline = True
        Me.txtLicenceInfo.Name = "txtLicenceInfo"
        Me.txtLicenceInfo.ReadOnly = True
        Me.txtLicenceInfo.Size = New System.Drawing.Size(580, 153)
        Me.txtLicenceInfo.TabIndex = 2
        '
        'btnValidate
        '
        Me.btnValidate.Location = New System.Drawing.Point(175, 184)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(107, 38)
        Me.btnValidate.TabIndex = 3
        Me.btnValidate.Text = "Verify Licence"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'lblDebugging
        '
        Me.lblDebugging.AutoSize = True
        Me.lblDebugging.Location = New System.Drawing.Point(12, 270)
        Me.lblDebugging.Name = "lblDebugging"
        Me.lblDebugging.Size = New System.Drawing.Size(179, 13)
        Me.lblDebugging.TabIndex = 1
        Me.lblDebugging.Text = "Debugging / Troubleshooting Status"
        Me.lblDebugging.Visible = False
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(308, 184)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(107, 38)
        Me.btnContinue.TabIndex = 6
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(441, 184)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(107, 38)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnChangeEmail
        '
        Me.btnChangeEmail.Location = New System.Drawing.Point(39, 184)
        Me.btnChangeEmail.Name = "btnChangeEmail"
        Me.btnChangeEmail.Size = New System.Drawing.Size(110, 38)
        Me.btnChangeEmail.TabIndex = 3
        Me.btnChangeEmail.Text = "Change Licence Information"
        Me.btnChangeEmail.UseVisualStyleBackColor = True
        '
        'NetResize1
        '
        Me.NetResize1.ParentControl = Me
        '
        'VerifyingLicenceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnChangeEmail)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.txtLicenceInfo)
        Me.Controls.Add(Me.lblDebugging)
        Me.Controls.Add(Me.lblLicenseStatus)
        Me.Controls.Add(Me.txtStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "VerifyingLicenceForm"
        Me.Text = "Verifying Licence"
        CType(Me.NetResize1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLicenseStatus As System.Windows.Forms.Label
    Friend WithEvents txtLicenceInfo As System.Windows.Forms.TextBox
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents lblDebugging As Label
    Friend WithEvents btnContinue As Button
    Friend WithEvents btnExit As Button
    Friend WithEvents btnChangeEmail As Button
    Friend WithEvents NetResize1 As Softgroup.NetResize.NetResize
End Class
