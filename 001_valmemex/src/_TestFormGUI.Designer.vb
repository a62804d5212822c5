<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _TestFormGUI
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
        Me.btnSet = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnGet = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.YearsDeferredCbo1 = New valmemex.cslib.YearsDeferredCbo()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(227, 30)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(75, 23)
        Me.btnSet.TabIndex = 4
        Me.btnSet.Text = "Set Value"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnGet
        '
        Me.btnGet.Location = New System.Drawing.Point(227, 59)
        Me.btnGet.Name = "btnGet"
        Me.btnGet.Size = New System.Drawing.Size(75, 23)
        Me.btnGet.TabIndex = 4
        Me.btnGet.Text = "Get Value"
        Me.btnGet.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(309, 59)
        Me.txtValue.Multiline = True
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(237, 122)
        Me.txtValue.TabIndex = 5
        '
        'YearsDeferredCbo1
        '
        Me.YearsDeferredCbo1.FormattingEnabled = True
        Me.YearsDeferredCbo1.Location = New System.Drawing.Point(100, 32)
        Me.YearsDeferredCbo1.Name = "YearsDeferredCbo1"
        Me.YearsDeferredCbo1.Size = New System.Drawing.Size(121, 21)
        Me.YearsDeferredCbo1.TabIndex = 3
        Me.YearsDeferredCbo1.Text = "0 (1)"
        '
        '_TestFormGUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 432)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.btnGet)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.YearsDeferredCbo1)
        Me.Name = "_TestFormGUI"
        Me.Text = "_TestFormGUI"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents YearsDeferredCbo1 As valmemex.cslib.YearsDeferredCbo
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents btnGet As System.Windows.Forms.Button
End Class
