<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncomeForLifeForm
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
        components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblDataIncomplete = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grpBoxReportOptions = New System.Windows.Forms.GroupBox()
        Me.cbSpouseDiesAtAge = New valmemex.cslib.YearAgeCbo()
        Me.lblUserMsg = New System.Windows.Forms.Label()
        Me.cbClientDiesAtAge = New valmemex.cslib.YearAgeCbo()
        Me.rbSpouseDies = New System.Windows.Forms.RadioButton()
        Me.rbClientDies = New System.Windows.Forms.RadioButton()
        Me.rbDefault = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckReadOnly = New System.Windows.Forms.CheckBox()
        Me.lblReadOnly = New System.Windows.Forms.Label()
        Me.reportGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.headerEditor = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.headerEditor3 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.headerEditor2 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.btnPreviewReport = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnHideShowOptions = New System.Windows.Forms.Button()
        Me.lblSumOfSelection = New System.Windows.Forms.Label()
        Me.txtHeaderEditor = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraGridDocumentExporter1 = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.tabReports = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.wbReportViewer = New System.Windows.Forms.WebBrowser()
        Me.btnViewData = New System.Windows.Forms.Button()
        Me.tabMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rename = New System.Windows.Forms.ToolStripMenuItem()
        Me.delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtTabRename = New System.Windows.Forms.TextBox()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.grpBoxReportOptions.SuspendLayout()
        CType(Me.reportGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataIncomplete
        '
        Me.lblDataIncomplete.AutoEllipsis = True
        Me.lblDataIncomplete.AutoSize = True
        Me.lblDataIncomplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.lblDataIncomplete.Location = New System.Drawing.Point(534, 13)
        Me.lblDataIncomplete.Name = "lblDataIncomplete"
        Me.lblDataIncomplete.Size = New System.Drawing.Size(39, 13)
        Me.lblDataIncomplete.TabIndex = 4
        Me.lblDataIncomplete.Text = "Label1"
        Me.lblDataIncomplete.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.grpBoxReportOptions)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SplitContainer1.Panel1MinSize = 20
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.ckReadOnly)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblReadOnly)
        Me.SplitContainer1.Panel2.Controls.Add(Me.reportGrid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.headerEditor)
        Me.SplitContainer1.Panel2.Controls.Add(Me.headerEditor3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.headerEditor2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPreviewReport)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnHideShowOptions)
        Me.SplitContainer1.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SplitContainer1.Size = New System.Drawing.Size(1008, 624)
        Me.SplitContainer1.SplitterDistance = 71
        Me.SplitContainer1.SplitterIncrement = 5
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 5
        '
        'grpBoxReportOptions
        '
        Me.grpBoxReportOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBoxReportOptions.Controls.Add(Me.cbSpouseDiesAtAge)
        Me.grpBoxReportOptions.Controls.Add(Me.lblUserMsg)
        Me.grpBoxReportOptions.Controls.Add(Me.lblDataIncomplete)
        Me.grpBoxReportOptions.Controls.Add(Me.cbClientDiesAtAge)
        Me.grpBoxReportOptions.Controls.Add(Me.rbSpouseDies)
        Me.grpBoxReportOptions.Controls.Add(Me.rbClientDies)
        Me.grpBoxReportOptions.Controls.Add(Me.rbDefault)
        Me.grpBoxReportOptions.Controls.Add(Me.Label2)
        Me.grpBoxReportOptions.Controls.Add(Me.Label1)
        Me.grpBoxReportOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.grpBoxReportOptions.Location = New System.Drawing.Point(3, 2)
        Me.grpBoxReportOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.grpBoxReportOptions.Name = "grpBoxReportOptions"
        Me.grpBoxReportOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.grpBoxReportOptions.Size = New System.Drawing.Size(928, 69)
        Me.grpBoxReportOptions.TabIndex = 0
        Me.grpBoxReportOptions.TabStop = False
        Me.grpBoxReportOptions.Text = "Income for Life Options"
        '
        'cbSpouseDiesAtAge
        '
        Me.cbSpouseDiesAtAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSpouseDiesAtAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.cbSpouseDiesAtAge.FormattingEnabled = True
        Me.cbSpouseDiesAtAge.IntegralHeight = False
        Me.cbSpouseDiesAtAge.Location = New System.Drawing.Point(331, 45)
        Me.cbSpouseDiesAtAge.Name = "cbSpouseDiesAtAge"
        Me.cbSpouseDiesAtAge.Size = New System.Drawing.Size(121, 21)
        Me.cbSpouseDiesAtAge.TabIndex = 7
        Me.cbSpouseDiesAtAge.Year = 9999
        '
        'lblUserMsg
        '
        Me.lblUserMsg.AutoEllipsis = True
        Me.lblUserMsg.AutoSize = True
        Me.lblUserMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.lblUserMsg.Location = New System.Drawing.Point(479, 45)
        Me.lblUserMsg.Name = "lblUserMsg"
        Me.lblUserMsg.Size = New System.Drawing.Size(0, 13)
        Me.lblUserMsg.TabIndex = 4
        '
        'cbClientDiesAtAge
        '
        Me.cbClientDiesAtAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbClientDiesAtAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.cbClientDiesAtAge.FormattingEnabled = True
        Me.cbClientDiesAtAge.IntegralHeight = False
        Me.cbClientDiesAtAge.Location = New System.Drawing.Point(141, 45)
        Me.cbClientDiesAtAge.Name = "cbClientDiesAtAge"
        Me.cbClientDiesAtAge.Size = New System.Drawing.Size(127, 21)
        Me.cbClientDiesAtAge.TabIndex = 6
        Me.cbClientDiesAtAge.Year = 9999
        '
        'rbSpouseDies
        '
        Me.rbSpouseDies.AutoSize = True
        Me.rbSpouseDies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.13!)
        Me.rbSpouseDies.Location = New System.Drawing.Point(327, 13)
        Me.rbSpouseDies.Name = "rbSpouseDies"
        Me.rbSpouseDies.Size = New System.Drawing.Size(98, 17)
        Me.rbSpouseDies.TabIndex = 4
        Me.rbSpouseDies.TabStop = True
        Me.rbSpouseDies.Text = "Spouse Passes"
        Me.rbSpouseDies.UseVisualStyleBackColor = True
        '
        'rbClientDies
        '
        Me.rbClientDies.AutoSize = True
        Me.rbClientDies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.13!)
        Me.rbClientDies.Location = New System.Drawing.Point(138, 15)
        Me.rbClientDies.Name = "rbClientDies"
        Me.rbClientDies.Size = New System.Drawing.Size(88, 17)
        Me.rbClientDies.TabIndex = 4
        Me.rbClientDies.TabStop = True
        Me.rbClientDies.Text = "Client Passes"
        Me.rbClientDies.UseVisualStyleBackColor = True
        '
        'rbDefault
        '
        Me.rbDefault.AutoSize = True
        Me.rbDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.13!)
        Me.rbDefault.Location = New System.Drawing.Point(3, 14)
        Me.rbDefault.Name = "rbDefault"
        Me.rbDefault.Size = New System.Drawing.Size(59, 17)
        Me.rbDefault.TabIndex = 4
        Me.rbDefault.TabStop = True
        Me.rbDefault.Text = "Default"
        Me.rbDefault.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.13!)
        Me.Label2.Location = New System.Drawing.Point(283, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "at Age"
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.13!)
        Me.Label1.Location = New System.Drawing.Point(94, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "at Age"
        '
        'ckReadOnly
        '
        Me.ckReadOnly.AutoSize = True
        Me.ckReadOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.ckReadOnly.Location = New System.Drawing.Point(293, 6)
        Me.ckReadOnly.Name = "ckReadOnly"
        Me.ckReadOnly.Size = New System.Drawing.Size(76, 17)
        Me.ckReadOnly.TabIndex = 8
        Me.ckReadOnly.Text = "Read Only"
        Me.ckReadOnly.UseVisualStyleBackColor = True
        '
        'lblReadOnly
        '
        Me.lblReadOnly.AutoEllipsis = True
        Me.lblReadOnly.AutoSize = True
        Me.lblReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.lblReadOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.lblReadOnly.Location = New System.Drawing.Point(375, -2)
        Me.lblReadOnly.Name = "lblReadOnly"
        Me.lblReadOnly.Size = New System.Drawing.Size(197, 26)
        Me.lblReadOnly.TabIndex = 4
        Me.lblReadOnly.Tag = "TabIsReadOnlyWarning"
        Me.lblReadOnly.Text = "The tab you are viewing is read-only." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the (Current) tab to" & _
            " make changes."
        Me.lblReadOnly.Visible = False
        '
        'reportGrid
        '
        Me.reportGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.reportGrid.DisplayLayout.Appearance = Appearance1
        Me.reportGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.reportGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.reportGrid.DisplayLayout.BorderStyleCaption = Infragistics.Win.UIElementBorderStyle.Solid
        Me.reportGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.reportGrid.DisplayLayout.DefaultSelectedForeColor = System.Drawing.Color.Empty
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.reportGrid.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.reportGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.reportGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.reportGrid.DisplayLayout.GroupByBox.Hidden = True
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.reportGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.reportGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.reportGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.reportGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.reportGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.reportGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Me.reportGrid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.reportGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.reportGrid.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Solid
        Me.reportGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Me.reportGrid.DisplayLayout.Override.BorderStyleRowSelector = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.reportGrid.DisplayLayout.Override.CardAreaAppearance = Appearance5
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.Word
        Me.reportGrid.DisplayLayout.Override.CellAppearance = Appearance6
        Me.reportGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.reportGrid.DisplayLayout.Override.CellPadding = 2
        Me.reportGrid.DisplayLayout.Override.DefaultRowHeight = 30
        Appearance7.BackColor = System.Drawing.SystemColors.Control
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.reportGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(97, Byte), Integer))
        Appearance8.FontData.Name = "Verdana"
        Appearance8.FontData.SizeInPoints = 9.0!
        Appearance8.ForeColor = System.Drawing.Color.White
        Appearance8.TextHAlignAsString = "Center"
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.Character
        Appearance8.TextVAlignAsString = "Middle"
        Me.reportGrid.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.reportGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.reportGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.Color.White
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Middle"
        Me.reportGrid.DisplayLayout.Override.RowAppearance = Appearance9
        Me.reportGrid.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.reportGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.reportGrid.DisplayLayout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
        Me.reportGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Free
        Me.reportGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        Me.reportGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        Me.reportGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLight
        Me.reportGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance10
        Me.reportGrid.DisplayLayout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.[True]
        Me.reportGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.reportGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.reportGrid.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.reportGrid.DisplayLayout.SelectionOverlayBorderThickness = 0
        Me.reportGrid.DisplayLayout.SelectionOverlayColor = System.Drawing.Color.Black
        Me.reportGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.reportGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.reportGrid.Location = New System.Drawing.Point(0, 136)
        Me.reportGrid.Name = "reportGrid"
        Me.reportGrid.Size = New System.Drawing.Size(1008, 409)
        Me.reportGrid.TabIndex = 5
        Me.reportGrid.Text = "UltraGrid1"
        Me.reportGrid.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'headerEditor
        '
        Me.headerEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.BorderColor = System.Drawing.Color.Transparent
        Appearance11.TextHAlignAsString = "Left"
        Me.headerEditor.Appearance = Appearance11
        Me.headerEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.headerEditor.ContextMenuItems = Infragistics.Win.FormattedLinkLabel.FormattedTextMenuItems.None
        Me.headerEditor.HideSelection = False
        Me.headerEditor.Location = New System.Drawing.Point(0, 36)
        Me.headerEditor.Name = "headerEditor"
        Me.headerEditor.Padding = New System.Drawing.Size(2, 0)
        Me.headerEditor.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.headerEditor.Size = New System.Drawing.Size(1008, 28)
        Me.headerEditor.TabIndex = 7
        Me.headerEditor.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        Me.headerEditor.Value = ""
        Me.headerEditor.WrapText = False
        '
        'headerEditor3
        '
        Me.headerEditor3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.White
        Appearance12.BorderColor = System.Drawing.Color.Transparent
        Appearance12.TextHAlignAsString = "Left"
        Me.headerEditor3.Appearance = Appearance12
        Me.headerEditor3.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.headerEditor3.ContextMenuItems = Infragistics.Win.FormattedLinkLabel.FormattedTextMenuItems.None
        Me.headerEditor3.HideSelection = False
        Me.headerEditor3.Location = New System.Drawing.Point(0, 91)
        Me.headerEditor3.Name = "headerEditor3"
        Me.headerEditor3.Padding = New System.Drawing.Size(2, 0)
        Me.headerEditor3.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.headerEditor3.Size = New System.Drawing.Size(1008, 28)
        Me.headerEditor3.TabIndex = 7
        Me.headerEditor3.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        Me.headerEditor3.Value = ""
        Me.headerEditor3.WrapText = False
        '
        'headerEditor2
        '
        Me.headerEditor2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.Color.White
        Appearance13.BorderColor = System.Drawing.Color.Transparent
        Appearance13.TextHAlignAsString = "Left"
        Me.headerEditor2.Appearance = Appearance13
        Me.headerEditor2.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.headerEditor2.ContextMenuItems = Infragistics.Win.FormattedLinkLabel.FormattedTextMenuItems.None
        Me.headerEditor2.HideSelection = False
        Me.headerEditor2.Location = New System.Drawing.Point(0, 61)
        Me.headerEditor2.Name = "headerEditor2"
        Me.headerEditor2.Padding = New System.Drawing.Size(2, 0)
        Me.headerEditor2.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.headerEditor2.Size = New System.Drawing.Size(1008, 28)
        Me.headerEditor2.TabIndex = 7
        Me.headerEditor2.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        Me.headerEditor2.Value = ""
        Me.headerEditor2.WrapText = False
        '
        'btnPreviewReport
        '
        Me.btnPreviewReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.btnPreviewReport.Location = New System.Drawing.Point(197, 3)
        Me.btnPreviewReport.Name = "btnPreviewReport"
        Me.btnPreviewReport.Size = New System.Drawing.Size(90, 21)
        Me.btnPreviewReport.TabIndex = 8
        Me.btnPreviewReport.Text = "Print ..."
        Me.btnPreviewReport.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(101, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 21)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnHideShowOptions
        '
        Me.btnHideShowOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnHideShowOptions.Location = New System.Drawing.Point(2, 2)
        Me.btnHideShowOptions.Name = "btnHideShowOptions"
        Me.btnHideShowOptions.Size = New System.Drawing.Size(90, 21)
        Me.btnHideShowOptions.TabIndex = 4
        Me.btnHideShowOptions.Text = "Hide Options"
        Me.btnHideShowOptions.UseVisualStyleBackColor = True
        '
        'lblSumOfSelection
        '
        Me.lblSumOfSelection.AutoEllipsis = True
        Me.lblSumOfSelection.AutoSize = True
        Me.lblSumOfSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.lblSumOfSelection.Location = New System.Drawing.Point(835, 714)
        Me.lblSumOfSelection.Name = "lblSumOfSelection"
        Me.lblSumOfSelection.Size = New System.Drawing.Size(31, 13)
        Me.lblSumOfSelection.TabIndex = 8
        Me.lblSumOfSelection.Text = "        "
        '
        'txtHeaderEditor
        '
        Me.txtHeaderEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.15!)
        Me.txtHeaderEditor.Location = New System.Drawing.Point(314, 47)
        Me.txtHeaderEditor.Multiline = True
        Me.txtHeaderEditor.Name = "txtHeaderEditor"
        Me.txtHeaderEditor.Size = New System.Drawing.Size(100, 20)
        Me.txtHeaderEditor.TabIndex = 8
        Me.txtHeaderEditor.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tabReports
        '
        Appearance14.BackColor = System.Drawing.Color.Silver
        Appearance14.BackColor2 = System.Drawing.Color.Gray
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance14.BorderColor = System.Drawing.Color.Transparent
        Appearance14.ForeColor = System.Drawing.Color.White
        Me.tabReports.ActiveTabAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.Gainsboro
        Appearance15.BackColor2 = System.Drawing.Color.DarkGray
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.FontData.BoldAsString = "False"
        Appearance15.FontData.Name = "Segoe UI"
        Appearance15.FontData.SizeInPoints = 10.0!
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Me.tabReports.Appearance = Appearance15
        Me.tabReports.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tabReports.Location = New System.Drawing.Point(0, 678)
        Me.tabReports.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.tabReports.MaximumSize = New System.Drawing.Size(10000, 30)
        Me.tabReports.Name = "tabReports"
        Appearance16.ForeColor = System.Drawing.Color.Black
        Me.tabReports.SelectedTabAppearance = Appearance16
        Me.tabReports.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabReports.Size = New System.Drawing.Size(1008, 30)
        Me.tabReports.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(50)
        Me.tabReports.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(50)
        Appearance17.BackColor = System.Drawing.Color.LightGray
        Appearance17.BackColor2 = System.Drawing.Color.LightGray
        Me.tabReports.TabHeaderAreaAppearance = Appearance17
        Me.tabReports.TabIndex = 9
        Appearance18.BackColor = System.Drawing.Color.Gray
        Me.tabReports.TabListButtonAppearance = Appearance18
        Me.tabReports.TabPageMargins.Left = 10
        Me.tabReports.TabPageMargins.Right = 10
        Me.tabReports.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(12, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(984, 7)
        '
        'wbReportViewer
        '
        Me.wbReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbReportViewer.Location = New System.Drawing.Point(3, 80)
        Me.wbReportViewer.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbReportViewer.Name = "wbReportViewer"
        Me.wbReportViewer.Size = New System.Drawing.Size(1002, 630)
        Me.wbReportViewer.TabIndex = 10
        Me.wbReportViewer.Visible = False
        '
        'btnViewData
        '
        Me.btnViewData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnViewData.Location = New System.Drawing.Point(13, 55)
        Me.btnViewData.Name = "btnViewData"
        Me.btnViewData.Size = New System.Drawing.Size(100, 23)
        Me.btnViewData.TabIndex = 11
        Me.btnViewData.Text = "View Data"
        Me.btnViewData.UseVisualStyleBackColor = True
        Me.btnViewData.Visible = False
        '
        'tabMenu
        '
        Me.tabMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rename, Me.delete, Me.copy})
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.Size = New System.Drawing.Size(141, 70)
        '
        'rename
        '
        Me.rename.Name = "rename"
        Me.rename.Size = New System.Drawing.Size(140, 22)
        Me.rename.Text = "Rename Tab"
        '
        'delete
        '
        Me.delete.Name = "delete"
        Me.delete.Size = New System.Drawing.Size(140, 22)
        Me.delete.Text = "Delete Tab"
        '
        'copy
        '
        Me.copy.Name = "copy"
        Me.copy.Size = New System.Drawing.Size(140, 22)
        Me.copy.Text = "Copy Tab"
        '
        'txtTabRename
        '
        Me.txtTabRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTabRename.Location = New System.Drawing.Point(898, 684)
        Me.txtTabRename.Name = "txtTabRename"
        Me.txtTabRename.Size = New System.Drawing.Size(100, 20)
        Me.txtTabRename.TabIndex = 12
        Me.txtTabRename.Visible = False
        '
        'IncomeForLifeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.lblSumOfSelection)
        Me.Controls.Add(Me.tabReports)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.txtHeaderEditor)
        Me.Controls.Add(Me.wbReportViewer)
        Me.Controls.Add(Me.btnViewData)
        Me.Controls.Add(Me.txtTabRename)
        Me.Name = "IncomeForLifeForm"
        Me.Text = "Retire Now - Income For Life Form"
        Me.Controls.SetChildIndex(Me.txtTabRename, 0)
        Me.Controls.SetChildIndex(Me.btnViewData, 0)
        Me.Controls.SetChildIndex(Me.wbReportViewer, 0)
        Me.Controls.SetChildIndex(Me.txtHeaderEditor, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Controls.SetChildIndex(Me.tabReports, 0)
        Me.Controls.SetChildIndex(Me.lblSumOfSelection, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.grpBoxReportOptions.ResumeLayout(False)
        Me.grpBoxReportOptions.PerformLayout()
        CType(Me.reportGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDataIncomplete As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpBoxReportOptions As System.Windows.Forms.GroupBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents btnHideShowOptions As System.Windows.Forms.Button
   Friend WithEvents rbSpouseDies As System.Windows.Forms.RadioButton
   Friend WithEvents rbClientDies As System.Windows.Forms.RadioButton
   Friend WithEvents rbDefault As System.Windows.Forms.RadioButton
   Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
   Friend WithEvents cbSpouseDiesAtAge As valmemex.cslib.YearAgeCbo
   Friend WithEvents cbClientDiesAtAge As valmemex.cslib.YearAgeCbo
   Friend WithEvents txtHeaderEditor As System.Windows.Forms.TextBox
   Friend WithEvents btnPreviewReport As System.Windows.Forms.Button
   Friend WithEvents wbReportViewer As System.Windows.Forms.WebBrowser
   Friend WithEvents btnViewData As System.Windows.Forms.Button
   Friend WithEvents tabMenu As System.Windows.Forms.ContextMenuStrip
   Friend WithEvents rename As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents delete As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents copy As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents txtTabRename As System.Windows.Forms.TextBox
   Private WithEvents UltraGridDocumentExporter1 As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
   Private WithEvents headerEditor As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
   Private WithEvents reportGrid As Infragistics.Win.UltraWinGrid.UltraGrid
   Private WithEvents headerEditor3 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
   Private WithEvents headerEditor2 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
   Private WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
   Private WithEvents tabReports As Infragistics.Win.UltraWinTabControl.UltraTabControl
   Friend WithEvents btnSave As System.Windows.Forms.Button
   Friend WithEvents lblSumOfSelection As System.Windows.Forms.Label
   Friend WithEvents ckReadOnly As System.Windows.Forms.CheckBox
   Friend WithEvents lblReadOnly As System.Windows.Forms.Label
   Friend WithEvents lblUserMsg As System.Windows.Forms.Label
End Class
