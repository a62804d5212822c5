Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentEditBaseForm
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabClientInfo = New System.Windows.Forms.TabPage
        Me.TabIncomeSources = New System.Windows.Forms.TabPage
        Me.tabpgReports = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabClientInfo)
        Me.TabControl1.Controls.Add(Me.TabIncomeSources)
        Me.TabControl1.Controls.Add(Me.tabpgReports)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(986, 23)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabStop = False
        '
        'TabClientInfo
        '
        Me.TabClientInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabClientInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabClientInfo.Name = "TabClientInfo"
        Me.TabClientInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabClientInfo.Size = New System.Drawing.Size(978, 0)
        Me.TabClientInfo.TabIndex = 0
        Me.TabClientInfo.Text = "Client Information"
        Me.TabClientInfo.UseVisualStyleBackColor = True
        '
        'TabIncomeSources
        '
        Me.TabIncomeSources.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabIncomeSources.Location = New System.Drawing.Point(4, 22)
        Me.TabIncomeSources.Name = "TabIncomeSources"
        Me.TabIncomeSources.Padding = New System.Windows.Forms.Padding(3)
        Me.TabIncomeSources.Size = New System.Drawing.Size(978, 0)
        Me.TabIncomeSources.TabIndex = 1
        Me.TabIncomeSources.Text = "Income Sources"
        Me.TabIncomeSources.UseVisualStyleBackColor = True
        '
        'tabpgReports
        '
        Me.tabpgReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tabpgReports.Location = New System.Drawing.Point(4, 22)
        Me.tabpgReports.Name = "tabpgReports"
        Me.tabpgReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgReports.Size = New System.Drawing.Size(978, 0)
        Me.tabpgReports.TabIndex = 2
        Me.tabpgReports.Text = "Income from Assets"
        Me.tabpgReports.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(978, 0)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Income for Life Report"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DocumentEditBaseForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "DocumentEditBaseForm"
        Me.Text = "DocumentEditBaseForm"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabClientInfo As System.Windows.Forms.TabPage
    Friend WithEvents TabIncomeSources As System.Windows.Forms.TabPage
    Friend WithEvents tabpgReports As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
End Class
