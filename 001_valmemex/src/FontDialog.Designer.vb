<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontDialog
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Regular"}, -1, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Bold"}, -1, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Italic"}, -1, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Bold Italic"}, -1, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FontDialog))
        Me.rbShowAll = New System.Windows.Forms.RadioButton()
        Me.rbShowFirst = New System.Windows.Forms.RadioButton()
        Me.gbHeaderDisplaySelect = New System.Windows.Forms.GroupBox()
        Me.cbSetAsDefault = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.fontSelect = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.fontStyleSelect = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.fontSizeSelect = New System.Windows.Forms.ComboBox()
        Me.fontStyleList = New System.Windows.Forms.ListView()
        Me.lblFontColor = New System.Windows.Forms.Label()
        Me.lblBgColor = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.fontColorPicker = New ExHtmlEditor.ColorPicker.ThemeColorPickerToolStripSplitButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.bgColorPicker = New ExHtmlEditor.ColorPicker.ThemeColorPickerToolStripSplitButton()
        Me.gbHeaderDisplaySelect.SuspendLayout()
        CType(Me.fontSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fontStyleSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbShowAll
        '
        Me.rbShowAll.AutoSize = True
        Me.rbShowAll.Location = New System.Drawing.Point(11, 13)
        Me.rbShowAll.Name = "rbShowAll"
        Me.rbShowAll.Size = New System.Drawing.Size(148, 17)
        Me.rbShowAll.TabIndex = 0
        Me.rbShowAll.TabStop = True
        Me.rbShowAll.Text = "Show header on all pages"
        Me.rbShowAll.UseVisualStyleBackColor = True
        '
        'rbShowFirst
        '
        Me.rbShowFirst.AutoSize = True
        Me.rbShowFirst.Location = New System.Drawing.Point(179, 13)
        Me.rbShowFirst.Name = "rbShowFirst"
        Me.rbShowFirst.Size = New System.Drawing.Size(171, 17)
        Me.rbShowFirst.TabIndex = 1
        Me.rbShowFirst.TabStop = True
        Me.rbShowFirst.Text = "Show header on first page only"
        Me.rbShowFirst.UseVisualStyleBackColor = True
        '
        'gbHeaderDisplaySelect
        '
        Me.gbHeaderDisplaySelect.Controls.Add(Me.rbShowAll)
        Me.gbHeaderDisplaySelect.Controls.Add(Me.rbShowFirst)
        Me.gbHeaderDisplaySelect.Location = New System.Drawing.Point(10, 139)
        Me.gbHeaderDisplaySelect.Margin = New System.Windows.Forms.Padding(2)
        Me.gbHeaderDisplaySelect.Name = "gbHeaderDisplaySelect"
        Me.gbHeaderDisplaySelect.Padding = New System.Windows.Forms.Padding(0)
        Me.gbHeaderDisplaySelect.Size = New System.Drawing.Size(575, 37)
        Me.gbHeaderDisplaySelect.TabIndex = 2
        Me.gbHeaderDisplaySelect.TabStop = False
        '
        'cbSetAsDefault
        '
        Me.cbSetAsDefault.AutoSize = True
        Me.cbSetAsDefault.Location = New System.Drawing.Point(17, 117)
        Me.cbSetAsDefault.Name = "cbSetAsDefault"
        Me.cbSetAsDefault.Size = New System.Drawing.Size(134, 17)
        Me.cbSetAsDefault.TabIndex = 16
        Me.cbSetAsDefault.Text = "Set as default template"
        Me.cbSetAsDefault.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(497, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 34)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(497, 48)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(88, 34)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(497, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 34)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(12, 9)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(28, 13)
        Me.lblFont.TabIndex = 6
        Me.lblFont.Text = "Font"
        '
        'lblFontStyle
        '
        Me.lblFontStyle.AutoSize = True
        Me.lblFontStyle.Location = New System.Drawing.Point(218, 9)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(54, 13)
        Me.lblFontStyle.TabIndex = 7
        Me.lblFontStyle.Text = "Font Style"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Location = New System.Drawing.Point(400, 9)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(27, 13)
        Me.lblSize.TabIndex = 8
        Me.lblSize.Text = "Size"
        '
        'fontSelect
        '
        Me.fontSelect.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.fontSelect.AutoSuggestFilterMode = Infragistics.Win.AutoSuggestFilterMode.Contains
        Me.fontSelect.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.fontSelect.Location = New System.Drawing.Point(15, 25)
        Me.fontSelect.Name = "fontSelect"
        Me.fontSelect.Size = New System.Drawing.Size(162, 21)
        Me.fontSelect.TabIndex = 9
        '
        'fontStyleSelect
        '
        Me.fontStyleSelect.Location = New System.Drawing.Point(221, 25)
        Me.fontStyleSelect.Name = "fontStyleSelect"
        Me.fontStyleSelect.ReadOnly = True
        Me.fontStyleSelect.Size = New System.Drawing.Size(144, 21)
        Me.fontStyleSelect.TabIndex = 11
        '
        'fontSizeSelect
        '
        Me.fontSizeSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fontSizeSelect.FormattingEnabled = True
        Me.fontSizeSelect.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "24", "26", "28"})
        Me.fontSizeSelect.Location = New System.Drawing.Point(403, 25)
        Me.fontSizeSelect.Name = "fontSizeSelect"
        Me.fontSizeSelect.Size = New System.Drawing.Size(63, 21)
        Me.fontSizeSelect.TabIndex = 12
        '
        'fontStyleList
        '
        Me.fontStyleList.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.fontStyleList.AutoArrange = False
        Me.fontStyleList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.fontStyleList.Location = New System.Drawing.Point(221, 45)
        Me.fontStyleList.Name = "fontStyleList"
        Me.fontStyleList.Size = New System.Drawing.Size(144, 77)
        Me.fontStyleList.TabIndex = 13
        Me.fontStyleList.UseCompatibleStateImageBehavior = False
        Me.fontStyleList.View = System.Windows.Forms.View.List
        Me.fontStyleList.Visible = False
        '
        'lblFontColor
        '
        Me.lblFontColor.AutoSize = True
        Me.lblFontColor.Location = New System.Drawing.Point(14, 70)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Size = New System.Drawing.Size(55, 13)
        Me.lblFontColor.TabIndex = 14
        Me.lblFontColor.Text = "Font Color"
        '
        'lblBgColor
        '
        Me.lblBgColor.AutoSize = True
        Me.lblBgColor.Location = New System.Drawing.Point(218, 70)
        Me.lblBgColor.Name = "lblBgColor"
        Me.lblBgColor.Size = New System.Drawing.Size(92, 13)
        Me.lblBgColor.TabIndex = 15
        Me.lblBgColor.Text = "Background Color"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fontColorPicker})
        Me.ToolStrip1.Location = New System.Drawing.Point(17, 88)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(51, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "toolStrip1"
        '
        'fontColorPicker
        '
        Me.fontColorPicker.Color = System.Drawing.Color.White
        Me.fontColorPicker.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.fontColorPicker.Image = CType(resources.GetObject("fontColorPicker.Image"), System.Drawing.Image)
        Me.fontColorPicker.ImageHeight = 16
        Me.fontColorPicker.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.fontColorPicker.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.fontColorPicker.ImageWidth = 32
        Me.fontColorPicker.Name = "fontColorPicker"
        Me.fontColorPicker.Size = New System.Drawing.Size(48, 22)
        Me.fontColorPicker.Text = "FontColorPicker"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bgColorPicker})
        Me.ToolStrip2.Location = New System.Drawing.Point(221, 88)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(51, 25)
        Me.ToolStrip2.TabIndex = 6
        Me.ToolStrip2.Text = "toolStrip1"
        '
        'bgColorPicker
        '
        Me.bgColorPicker.Color = System.Drawing.Color.White
        Me.bgColorPicker.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bgColorPicker.Image = CType(resources.GetObject("bgColorPicker.Image"), System.Drawing.Image)
        Me.bgColorPicker.ImageHeight = 16
        Me.bgColorPicker.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bgColorPicker.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bgColorPicker.ImageWidth = 32
        Me.bgColorPicker.Name = "bgColorPicker"
        Me.bgColorPicker.Size = New System.Drawing.Size(48, 22)
        Me.bgColorPicker.Text = "ThemeColorPickerToolStripSplitButton1"
        '
        'FontDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(597, 187)
        Me.Controls.Add(Me.cbSetAsDefault)
        Me.Controls.Add(Me.fontStyleList)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblBgColor)
        Me.Controls.Add(Me.lblFontColor)
        Me.Controls.Add(Me.fontSizeSelect)
        Me.Controls.Add(Me.fontStyleSelect)
        Me.Controls.Add(Me.fontSelect)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.lblFontStyle)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbHeaderDisplaySelect)
        Me.Name = "FontDialog"
        Me.Text = "Edit Font"
        Me.gbHeaderDisplaySelect.ResumeLayout(False)
        Me.gbHeaderDisplaySelect.PerformLayout()
        CType(Me.fontSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fontStyleSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbShowAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbShowFirst As System.Windows.Forms.RadioButton
    Friend WithEvents gbHeaderDisplaySelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents lblFontStyle As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents fontSelect As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents fontStyleSelect As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents fontSizeSelect As System.Windows.Forms.ComboBox
    Friend WithEvents fontStyleList As System.Windows.Forms.ListView
    Friend WithEvents lblFontColor As System.Windows.Forms.Label
    Friend WithEvents lblBgColor As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents fontColorPicker As ExHtmlEditor.ColorPicker.ThemeColorPickerToolStripSplitButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents cbSetAsDefault As System.Windows.Forms.CheckBox
    Friend WithEvents bgColorPicker As ExHtmlEditor.ColorPicker.ThemeColorPickerToolStripSplitButton
End Class
