' Lets the user pick a font name, style, size, text color and back color, and writes them to one
' of three targets: the selected cells of the owner's report grid, a single grid column header, or
' whichever report header editor had focus. Load fills the controls from a deep-copied starting
' style and saves what Cancel needs to put things back. Apply and OK first copy the controls into
' the caller's style object through UpdateStyleInfo, then write that object to the target. OK can
' also store the style as the grid template for the column categories of the selected cells. Owner
' must be set before Load, because the grid and the header editors are looked up in it.
Imports Infragistics.Win.UltraWinGrid
Imports ExHtmlEditor
Imports ExHtmlEditor.ColorPicker

Public Class FontDialog
    ''' <summary>
    ''' Styles of the selected cells, taken at Load. Cancel pairs entry i with the i-th cell that
    ''' GetSelectedCells returns, so the selection must not change while the dialog is open.
    ''' </summary>
    Private _cellsStyle As StyleInfo()
    Private _originalStyleInfo As StyleInfo
    Private _newStyleInfo As StyleInfo
    Private _applyToGrid As Boolean
    Private _grid As UltraGrid
    ''' <summary>
    ''' Copy of the column header's starting style. Only Cancel uses it, to put the header back.
    ''' </summary>
    Private _gridHeaderStyle As StyleInfo
    ''' <summary>
    ''' Set only by the header constructor. When it is present, Apply writes to this header instead
    ''' of the selected cells, and the set-as-default option is hidden.
    ''' </summary>
    Private _gridHeader As HeaderBase = Nothing
    Private _reportHeaderEditor As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Sub New(ByVal style As StyleInfo, ByVal applyToGrid As Boolean)

        _applyToGrid = applyToGrid
        ' The dialog reads its starting values from this snapshot. ApplyCellStyle compares against
        ' it to decide which properties to overwrite; each Apply to cells makes what it applied the
        ' new snapshot.
        _originalStyleInfo = style.DeepCopy
        ' Not a copy: UpdateStyleInfo writes into the caller's object, so once Apply or OK has
        ' run, the caller holds the edited values.
        _newStyleInfo = style
        InitializeComponent()
        If applyToGrid Then
            Me.Text = "Edit selected cells font"
        Else
            Me.Text = "Edit report header font"
        End If
    End Sub

    ''' <summary>
    ''' Used for a column header. Apply, OK and Cancel test _applyToGrid before _gridHeader, so
    ''' applyToGrid must be True for the header code to run.
    ''' </summary>
    Sub New(ByVal style As StyleInfo, ByVal applyToGrid As Boolean, ByRef header As HeaderBase)
        _applyToGrid = applyToGrid
        _originalStyleInfo = style.DeepCopy
        _gridHeaderStyle = style.DeepCopy
        _newStyleInfo = style
        _gridHeader = header
        InitializeComponent()
        Me.Text = "Edit column header font"
    End Sub

    ''' <summary>
    ''' Cancels the combo's own drop-down and shows the fontStyleList overlay in its place. The list
    ''' hides again after a pick, when it loses focus, or when the form is clicked.
    ''' </summary>
    Private Sub fontStyleSelect_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles fontStyleSelect.BeforeDropDown
        fontStyleList.Visible = True
        fontStyleList.Focus()
        e.Cancel = True
    End Sub

    Private Sub fontStyleList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fontStyleList.SelectedIndexChanged
        If (fontStyleList.SelectedItems.Count > 0) Then
            fontStyleSelect.Value = fontStyleList.SelectedItems(0).Text
            ' The preview follows the picked text: "Bold Italic" sets both flags, and any text not
            ' matched here, such as "Regular", clears both.
            Select Case fontStyleList.SelectedItems(0).Text
                Case "Bold"
                    fontStyleSelect.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    fontStyleSelect.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
                Case "Italic"
                    fontStyleSelect.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                    fontStyleSelect.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
                Case "Bold Italic"
                    fontStyleSelect.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    fontStyleSelect.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
                Case Else
                    fontStyleSelect.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                    fontStyleSelect.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            End Select
            fontStyleList.Visible = False
        End If
    End Sub

    Private Sub fontStyleList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles fontStyleList.Leave

        fontStyleList.Visible = False

    End Sub

    Private Sub FontDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        fontSelect.Value = _originalStyleInfo.FontName
        fontStyleSelect.Value = _originalStyleInfo.FontStyle
        fontSizeSelect.Text = _originalStyleInfo.Size.ToString()
        fontColorPicker.Color = System.Drawing.ColorTranslator.FromHtml(_originalStyleInfo.Color)
        bgColorPicker.Color = System.Drawing.ColorTranslator.FromHtml(_originalStyleInfo.BackColor)

        ' Find(...)(0) throws if the owner has no control named reportGrid. This runs in both
        ' modes, so the owner must hold the grid even when a report header is being edited.
        _grid = CType(Owner.Controls.Find("reportGrid", True)(0), UltraGrid)
        If _applyToGrid Then
            ' Taken before any change is made, so that Cancel can restore each cell.
            _cellsStyle = StyleManager.GetSelectedCellsStyles(_grid)
            gbHeaderDisplaySelect.Visible = False
            cbSetAsDefault.Visible = True
            If Not _gridHeader Is Nothing Then
                cbSetAsDefault.Visible = False
            End If
        Else
            gbHeaderDisplaySelect.Visible = True
            cbSetAsDefault.Visible = False
            Dim he1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor = CType(Owner.Controls.Find("headerEditor", True)(0), Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor)
            Dim he2 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor = CType(Owner.Controls.Find("headerEditor2", True)(0), Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor)
            Dim he3 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor = CType(Owner.Controls.Find("headerEditor3", True)(0), Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor)

            ' The target is the editor that had focus when the dialog opened. If neither of the
            ' first two has focus, the third is used.
            If he1.Focused Then
                _reportHeaderEditor = he1
            ElseIf he2.Focused Then
                _reportHeaderEditor = he2
            Else
                _reportHeaderEditor = he3
            End If
        End If

    End Sub
    ''' <summary>
    ''' Setting DialogResult closes a modally shown dialog. The template is updated only after the
    ''' cells have received the style.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If _applyToGrid Then
            ApplyGridStyles(_newStyleInfo)
            If cbSetAsDefault.Checked Then
                UpdateGridTemplate()
            End If
        Else
            ApplyReportHeaderStyle(_newStyleInfo)
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
    ''' <summary>
    ''' Unlike OK, this leaves the dialog open, so the user can apply several times before closing.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If _applyToGrid Then
            ApplyGridStyles(_newStyleInfo)
        Else
            ApplyReportHeaderStyle(_newStyleInfo)
        End If

    End Sub

    Private Sub ApplyGridStyles(ByRef style As StyleInfo)
        ' Refreshes _newStyleInfo from the controls. Both callers pass that same object as style,
        ' so style already holds the new values below.
        UpdateStyleInfo()
        If Not _gridHeader Is Nothing Then
            ' A header receives every property, with no comparison against the snapshot.
            ApplyGridHeaderStyle(_gridHeader, style)
        Else
            Dim cells As List(Of UltraGridCell) = StyleManager.GetSelectedCells(_grid)

            For Each cell In cells
                ApplyCellStyle(cell, style)
            Next
            ' A later Apply writes back a value changed here, and Cancel restores it.
            _originalStyleInfo = style.DeepCopy
        End If
    End Sub

    Private Sub ApplyCellStyle(ByRef cell As UltraGridCell, ByRef style As StyleInfo)
        ' Only properties the user changed from the last applied (at first the starting) style are
        ' written. The others keep each cell's own value, so mixed selections keep their differences.
        If Not _originalStyleInfo.Color = style.Color Then
            cell.Appearance.ForeColor = System.Drawing.ColorTranslator.FromHtml(style.Color)
        End If
        If Not _originalStyleInfo.BackColor = style.BackColor Then
            cell.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml(style.BackColor)
        End If
        If Not _originalStyleInfo.FontName = style.FontName Then
            cell.Appearance.FontData.Name = style.FontName
        End If
        If Not _originalStyleInfo.Size = style.Size Then
            cell.Appearance.FontData.SizeInPoints = style.Size
        End If
        If Not _originalStyleInfo.FontStyle = style.FontStyle Then
            ' Contains matches substrings, so "Bold Italic" sets both flags, while "Bold" sets
            ' Bold and clears Italic.
            cell.Appearance.FontData.Italic = If(style.FontStyle.Contains("Italic"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
            cell.Appearance.FontData.Bold = If(style.FontStyle.Contains("Bold"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
        End If
    End Sub

    Private Sub ApplyGridHeaderStyle(ByRef header As HeaderBase, ByRef style As StyleInfo)
        header.Appearance.ForeColor = System.Drawing.ColorTranslator.FromHtml(style.Color)
        header.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml(style.BackColor)
        header.Appearance.FontData.Name = style.FontName
        header.Appearance.FontData.SizeInPoints = style.Size
        header.Appearance.FontData.Italic = If(style.FontStyle.Contains("Italic"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
        header.Appearance.FontData.Bold = If(style.FontStyle.Contains("Bold"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
    End Sub

    Private Sub UpdateStyleInfo()
        _newStyleInfo.BackColor = System.Drawing.ColorTranslator.ToHtml(bgColorPicker.Color)
        _newStyleInfo.Color = System.Drawing.ColorTranslator.ToHtml(fontColorPicker.Color)
        _newStyleInfo.FontName = fontSelect.Value
        _newStyleInfo.FontStyle = fontStyleSelect.Value
        ' Integer.Parse throws FormatException for text such as "10.5" or an empty box. When that
        ' happens, Apply and OK stop before the target is touched.
        _newStyleInfo.Size = Integer.Parse(fontSizeSelect.Text)
    End Sub
    ''' <summary>
    ''' Only grid mode has saved state to restore. In report header mode the dialog simply closes
    ''' with Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If _applyToGrid Then
            Dim cells As List(Of UltraGridCell) = StyleManager.GetSelectedCells(_grid)
            Dim arr As UltraGridCell() = cells.ToArray()
            If Not _gridHeader Is Nothing Then
                ApplyGridHeaderStyle(_gridHeader, _gridHeaderStyle)
            End If
            ' ApplyCellStyle still compares against the last applied snapshot, so it writes back
            ' only the properties whose saved cell value differs from it. Example: after size 12
            ' is applied to cells that were 10 and 12, only the cell that was 10 is reset.
            For i = 0 To arr.Length - 1
                ApplyCellStyle(arr(i), _cellsStyle(i))
            Next

        End If
        Me.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Called only from OK, after the style has been applied, when the set-as-default box is
    ''' checked.
    ''' </summary>
    Private Sub UpdateGridTemplate()
        Dim cells As List(Of UltraGridCell) = StyleManager.GetSelectedCells(_grid)
        SetTemplateForSelected(cells)
    End Sub

    ''' <summary>
    ''' Each selected cell marks its column's category: index 0 is "year", 1 is "age", 2 is
    ''' "spouseAge", key "Total" is "total", and any other column is "data". The index tests run
    ''' first, so a Total column at index 0 counts as year. Only marked categories are overwritten:
    ''' cells in columns 0 and 5 update "year" and "data" and leave the rest alone.
    ''' </summary>
    Private Sub SetTemplateForSelected(ByRef cells As List(Of UltraGridCell))
        Dim styleYear As StyleInfo = Nothing
        Dim styleAge As StyleInfo = Nothing
        Dim styleSpouse As StyleInfo = Nothing
        Dim styleTotal As StyleInfo = Nothing
        Dim styleData As StyleInfo = Nothing
        ' CType throws InvalidCastException if the owner is not an IncomeForLifeForm.
        Dim frmIfl = CType(Owner, IncomeForLifeForm)
        Dim gridTemplate As Dictionary(Of String, StyleInfo) = frmIfl.GridTemplate

        For Each cell In cells
            If cell.Column.Index = 0 AndAlso styleYear Is Nothing Then
                styleYear = _newStyleInfo
            ElseIf cell.Column.Index = 1 AndAlso styleAge Is Nothing Then
                styleAge = _newStyleInfo
            ElseIf cell.Column.Index = 2 AndAlso styleSpouse Is Nothing Then
                styleSpouse = _newStyleInfo
            ElseIf cell.Column.Key = "Total" AndAlso styleTotal Is Nothing Then
                styleTotal = _newStyleInfo
            ElseIf styleData Is Nothing AndAlso Not cell.Column.Key = "Total" AndAlso
                Not cell.Column.Index = 0 AndAlso Not cell.Column.Index = 1 AndAlso Not cell.Column.Index = 2 Then
                styleData = _newStyleInfo
            End If
        Next
        ' Every entry receives the dialog's single style object rather than a copy. The
        ' dictionary's Item setter adds a key that is missing.
        If Not styleYear Is Nothing Then gridTemplate.Item("year") = styleYear
        If Not styleAge Is Nothing Then gridTemplate.Item("age") = styleAge
        If Not styleSpouse Is Nothing Then gridTemplate.Item("spouseAge") = styleSpouse
        If Not styleTotal Is Nothing Then gridTemplate.Item("total") = styleTotal
        If Not styleData Is Nothing Then gridTemplate.Item("data") = styleData

    End Sub

    ''' <summary>
    ''' A click on the form itself also closes the style overlay.
    ''' </summary>
    Private Sub FontDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        fontStyleList.Visible = False
    End Sub

    ''' <summary>
    ''' UpdateStyleInfo runs first, so the style the callers pass (their _newStyleInfo) reflects the
    ''' controls before it is written.
    ''' </summary>
    Public Sub ApplyReportHeaderStyle(ByRef style As StyleInfo)
        UpdateStyleInfo()
        _reportHeaderEditor.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml(style.BackColor)
        _reportHeaderEditor.Appearance.ForeColor = System.Drawing.ColorTranslator.FromHtml(style.Color)
        _reportHeaderEditor.Appearance.FontData.Name = style.FontName
        _reportHeaderEditor.Appearance.FontData.SizeInPoints = style.Size
        _reportHeaderEditor.Appearance.FontData.Bold = If(style.FontStyle.Contains("Bold"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
        _reportHeaderEditor.Appearance.FontData.Italic = If(style.FontStyle.Contains("Italic"), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)

        ' Height is measured with Verdana at the chosen point size, whatever font was picked.
        ' Measuring "A" gives the line height and 8 pixels are added, so a 16-pixel measurement
        ' makes the editor 24 high.
        Dim sz As Size
        Using measureFont As New Font("Verdana", style.Size)
            sz = TextRenderer.MeasureText("A", measureFont)
        End Using
        _reportHeaderEditor.Height = sz.Height + 8

        ' An editor's height may have changed, so the owner lays out the header editors again.
        CType(Owner, IncomeForLifeForm).SetHeadersPosition()
    End Sub

End Class
