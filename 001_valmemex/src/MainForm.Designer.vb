<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.GBoxCreateOpen = New System.Windows.Forms.GroupBox()
        Me.lblRetireNowDir = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnClearRecentFiles = New System.Windows.Forms.Button()
        Me.lblRecentlyOpenedFiles = New System.Windows.Forms.Label()
        Me.lstRecentFiles = New System.Windows.Forms.ListBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GBoxCreateOpen.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GBoxCreateOpen
        '
        Me.GBoxCreateOpen.Controls.Add(Me.lblRetireNowDir)
        Me.GBoxCreateOpen.Controls.Add(Me.PictureBox1)
        Me.GBoxCreateOpen.Controls.Add(Me.btnClearRecentFiles)
        Me.GBoxCreateOpen.Controls.Add(Me.lblRecentlyOpenedFiles)
        Me.GBoxCreateOpen.Controls.Add(Me.lstRecentFiles)
        Me.GBoxCreateOpen.Controls.Add(Me.btnOpen)
        Me.GBoxCreateOpen.Controls.Add(Me.btnCreate)
        Me.GBoxCreateOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GBoxCreateOpen.Location = New System.Drawing.Point(9, 29)
        Me.GBoxCreateOpen.Margin = New System.Windows.Forms.Padding(0)
        Me.GBoxCreateOpen.Name = "GBoxCreateOpen"
        Me.GBoxCreateOpen.Size = New System.Drawing.Size(990, 675)
        Me.GBoxCreateOpen.TabIndex = 1
        Me.GBoxCreateOpen.TabStop = False
        '
        'lblRetireNowDir
        '
        Me.lblRetireNowDir.AutoEllipsis = True
        Me.lblRetireNowDir.AutoSize = True
        Me.lblRetireNowDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRetireNowDir.Location = New System.Drawing.Point(158, 204)
        Me.lblRetireNowDir.MaximumSize = New System.Drawing.Size(475, 0)
        Me.lblRetireNowDir.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblRetireNowDir.Name = "lblRetireNowDir"
        Me.lblRetireNowDir.Size = New System.Drawing.Size(200, 13)
        Me.lblRetireNowDir.TabIndex = 6
        Me.lblRetireNowDir.Text = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(649, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(297, 198)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'btnClearRecentFiles
        '
        Me.btnClearRecentFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnClearRecentFiles.Location = New System.Drawing.Point(98, 199)
        Me.btnClearRecentFiles.Name = "btnClearRecentFiles"
        Me.btnClearRecentFiles.Size = New System.Drawing.Size(53, 23)
        Me.btnClearRecentFiles.TabIndex = 3
        Me.btnClearRecentFiles.Text = "Clear"
        Me.btnClearRecentFiles.UseVisualStyleBackColor = True
        '
        'lblRecentlyOpenedFiles
        '
        Me.lblRecentlyOpenedFiles.AutoEllipsis = True
        Me.lblRecentlyOpenedFiles.AutoSize = True
        Me.lblRecentlyOpenedFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRecentlyOpenedFiles.Location = New System.Drawing.Point(24, 204)
        Me.lblRecentlyOpenedFiles.Name = "lblRecentlyOpenedFiles"
        Me.lblRecentlyOpenedFiles.Size = New System.Drawing.Size(57, 13)
        Me.lblRecentlyOpenedFiles.TabIndex = 2
        Me.lblRecentlyOpenedFiles.Text = "Client Files"
        '
        'lstRecentFiles
        '
        Me.lstRecentFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lstRecentFiles.FormattingEnabled = True
        Me.lstRecentFiles.Location = New System.Drawing.Point(27, 228)
        Me.lstRecentFiles.Name = "lstRecentFiles"
        Me.lstRecentFiles.Size = New System.Drawing.Size(960, 433)
        Me.lstRecentFiles.TabIndex = 1
        '
        'btnOpen
        '
        Me.btnOpen.FlatAppearance.BorderSize = 0
        Me.btnOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.btnOpen.Location = New System.Drawing.Point(340, 19)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(269, 149)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.Tag = "MainFormBigButton"
        Me.btnOpen.Text = "Open an Existing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Income Plan Document"
        Me.btnOpen.UseVisualStyleBackColor = False
        '
        'btnCreate
        '
        Me.btnCreate.FlatAppearance.BorderSize = 0
        Me.btnCreate.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.btnCreate.Location = New System.Drawing.Point(27, 19)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(269, 149)
        Me.btnCreate.TabIndex = 0
        Me.btnCreate.Tag = "MainFormBigButton"
        Me.btnCreate.Text = "Create a New" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Income Plan Document"
        Me.btnCreate.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.GBoxCreateOpen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.Text = "Retire Now Software - Main Screen"
        Me.Controls.SetChildIndex(Me.GBoxCreateOpen, 0)
        Me.GBoxCreateOpen.ResumeLayout(False)
        Me.GBoxCreateOpen.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GBoxCreateOpen As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button

    Friend WithEvents lblRecentlyOpenedFiles As System.Windows.Forms.Label
    Friend WithEvents lstRecentFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnClearRecentFiles As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRetireNowDir As System.Windows.Forms.Label

End Class
