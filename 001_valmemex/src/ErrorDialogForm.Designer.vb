<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorDialogForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorDialogForm))
        Me.txtMsg = New System.Windows.Forms.RichTextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnShowFullError = New System.Windows.Forms.Button()
        Me.btnSendErrorReport = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtMsg
        '
        Me.txtMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMsg.Location = New System.Drawing.Point(8, 7)
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.Size = New System.Drawing.Size(501, 204)
        Me.txtMsg.TabIndex = 0
        Me.txtMsg.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(320, 215)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnShowFullError
        '
        Me.btnShowFullError.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnShowFullError.Location = New System.Drawing.Point(204, 215)
        Me.btnShowFullError.Name = "btnShowFullError"
        Me.btnShowFullError.Size = New System.Drawing.Size(90, 23)
        Me.btnShowFullError.TabIndex = 2
        Me.btnShowFullError.Text = "Show Full Error"
        Me.btnShowFullError.UseVisualStyleBackColor = True
        '
        'btnSendErrorReport
        '
        Me.btnSendErrorReport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSendErrorReport.Location = New System.Drawing.Point(76, 215)
        Me.btnSendErrorReport.Name = "btnSendErrorReport"
        Me.btnSendErrorReport.Size = New System.Drawing.Size(106, 23)
        Me.btnSendErrorReport.TabIndex = 2
        Me.btnSendErrorReport.Text = "Send Error Report"
        Me.btnSendErrorReport.UseVisualStyleBackColor = True
        '
        'ErrorDialogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(521, 250)
        Me.Controls.Add(Me.btnSendErrorReport)
        Me.Controls.Add(Me.btnShowFullError)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtMsg)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ErrorDialogForm"
        Me.Text = "Error Occured"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtMsg As System.Windows.Forms.RichTextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnShowFullError As System.Windows.Forms.Button
    Friend WithEvents btnSendErrorReport As System.Windows.Forms.Button
End Class
