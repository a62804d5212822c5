' Turns the styling of UltraGrid cells and column headers into StyleInfo records, and turns
' CSS-like "key:value;" strings into a dictionary, then into a Font or a StyleInfo. The grid
' readers resolve the full appearance of a cell or header, convert its colors to HTML strings and
' map its bold and italic flags to a style name through GetFontStyle. The string path runs
' GetStylesFromString, then GetStyleInfoFromDictionary, which calls GetFontFromDictionary. That
' dictionary must therefore hold the font-size, font-weight, font-style, font-family and color
' keys. Helper methods gather cells from the selection or from grid.Rows, and headers from band 0.
Imports Infragistics.Win.UltraWinGrid

Public Class StyleManager
    ''' <summary>
    ''' Collects cells in three passes: the explicitly selected cells, every cell of each selected
    ''' row, then every cell in grid.Rows whose column matches a selected column. A cell reached by
    ''' more than one pass is added again, so the list can hold duplicates.
    ''' </summary>
    Public Shared Function GetSelectedCells(ByRef grid As UltraGrid) As List(Of UltraGridCell)
        Dim selectedCells = grid.Selected.Cells
        Dim selectedRows = grid.Selected.Rows
        Dim selectedColumns = grid.Selected.Columns
        Dim list As New List(Of UltraGridCell)

        For Each cell In selectedCells
            list.Add(cell)
        Next

        For Each row In selectedRows
            For Each cell In row.Cells()
                list.Add(cell)
            Next
        Next

        For Each col In selectedColumns
            For Each row In grid.Rows
                For Each cell As UltraGridCell In row.Cells
                    ' Columns are matched by caption text, not by column object, so every column
                    ' sharing a selected column's caption also matches.
                    If cell.Column.Header.Caption = col.Caption Then
                        list.Add(cell)
                    End If
                Next
            Next
        Next

        Return list

    End Function


    ''' <summary>
    ''' Only an explicit DefaultableBoolean.True counts, so False and Default both read as not set;
    ''' for example, Bold=True with Italic=Default gives "Bold".
    ''' </summary>
    Public Shared Function GetFontStyle(ByRef fontData As Infragistics.Win.FontData) As String
        If fontData.Bold = Infragistics.Win.DefaultableBoolean.True Then
            If fontData.Italic = Infragistics.Win.DefaultableBoolean.True Then
                Return "Bold Italic"
            Else
                Return "Bold"
            End If
        ElseIf fontData.Italic = Infragistics.Win.DefaultableBoolean.True Then
            Return "Italic"
        Else
            Return "Regular"
        End If
    End Function

    Public Shared Function GetSelectedCellsStyles(ByRef grid As UltraGrid) As StyleInfo()
        Dim cells = GetSelectedCells(grid)
        Dim list As New List(Of StyleInfo)
        For Each cell As UltraGridCell In cells
            ' The result has one entry per element of GetSelectedCells, in the same order and
            ' including duplicates, and each entry is the DeepCopy of a freshly built StyleInfo.
            list.Add(GetStyleInfoFromCell(cell).DeepCopy())
        Next
        GetSelectedCellsStyles = list.ToArray()
    End Function

    Public Shared Function GetStyleInfoFromCell(ByRef cell As UltraGridCell) As StyleInfo
        Dim info As New StyleInfo
        Dim sampleAppearance As New Infragistics.Win.AppearanceData
        ' This mask is handed to ResolveAppearance as the set of appearance properties it should
        ' resolve into sampleAppearance.
        Dim flags As Infragistics.Win.AppearancePropFlags = CType(&H1FFFFFFFFFL, Infragistics.Win.AppearancePropFlags)

        ' Only after this call do sampleAppearance's colors and FontData hold the resolved values
        ' that the lines below read.
        cell.ResolveAppearance(sampleAppearance, flags)

        info.Color = System.Drawing.ColorTranslator.ToHtml(sampleAppearance.ForeColor)
        info.BackColor() = System.Drawing.ColorTranslator.ToHtml(sampleAppearance.BackColor)
        info.FontName() = sampleAppearance.FontData.Name
        ' CInt rounds half to even, so 10.5 points becomes 10 and 11.5 becomes 12.
        info.Size() = CInt(sampleAppearance.FontData.SizeInPoints)
        info.FontStyle = GetFontStyle(sampleAppearance.FontData)
        Return info

    End Function

    Public Shared Function GetAllCellsFromGrid(ByRef grid As UltraGrid) As UltraGridCell()
        ' The array is sized as the band-0 column count times the row count and filled row by row;
        ' for example, 3 columns and 4 rows give 12 slots, indexes 0 to 11.
        Dim cellCount = grid.DisplayLayout.Bands(0).Columns.Count * grid.Rows.Count
        Dim cells(cellCount - 1) As UltraGridCell
        Dim i As Integer = 0

        For Each row In grid.Rows()
            For Each cell In row.Cells
                cells(i) = cell
                i += 1
            Next
        Next

        GetAllCellsFromGrid = cells

    End Function

    Public Shared Function GetStylesFromString(ByVal s As String) As Dictionary(Of String, Object)
        Dim styles As New Dictionary(Of String, Object)
        ' Splitting is on ';' alone with no escaping, so a ';' inside a value splits that value
        ' apart.
        Dim segments = s.Split(New Char() {";"c})

        ' The last segment counts too, so "color:red;font-size:12pt" yields both; after a final
        ' ';' it is empty and skipped.
        For i = 0 To segments.Length - 1
            If segments(i).Length > 0 Then
                Dim keyValue = segments(i).Split(New Char() {":"c})
                ' A segment without ':' fails here on keyValue(1). Only the text between the first and
                ' second ':' becomes the value. A repeated key makes Dictionary.Add throw.
                styles.Add(keyValue(0).Trim(), keyValue(1).Trim())
            End If
        Next
        Return styles
    End Function

    Public Shared Function GetFontFromDictionary(ByVal styles As Dictionary(Of String, Object)) As Font
        Dim fontSize = styles("font-size").ToString()
        ' TrimEnd strips any trailing run of 't' and 'p' characters, so "12pt" becomes "12".
        ' Integer.Parse then fails on "12px" or "10.5pt", and a missing key throws
        ' KeyNotFoundException.
        Dim fSize = Integer.Parse(fontSize.TrimEnd(New Char() {"t"c, "p"c}))
        ' The comparisons are exact and case-sensitive, so "Bold" or "700" falls through to the
        ' non-bold branches.
        If styles("font-weight").ToString() = "bold" Then
            If styles("font-style").ToString() = "italic" Then
                Return New Font(styles("font-family").ToString(),
                            fSize,
                            FontStyle.Bold Or FontStyle.Italic)
            Else
                Return New Font(styles("font-family").ToString(),
                                fSize,
                                FontStyle.Bold)
            End If


        ElseIf styles("font-style").ToString() = "italic" Then
            Return New Font(styles("font-family").ToString(),
                         fSize,
                            FontStyle.Italic)
        Else
            Return New Font(styles("font-family").ToString(),
                            fSize,
                            FontStyle.Regular)

        End If

    End Function

    Public Shared Function GetStyleInfoFromDictionary(styles As Dictionary(Of String, Object)) As StyleInfo

        Dim fnt = GetFontFromDictionary(styles)
        Dim info As New StyleInfo

        info.FontName = fnt.Name
        ' The size is parsed again from the string with the same trimming as in
        ' GetFontFromDictionary, instead of being read from fnt.
        info.Size = Integer.Parse(styles("font-size").ToString().TrimEnd(New Char() {"t"c, "p"c}))
        ' The color string is stored exactly as written in the source text, with no conversion to
        ' HTML form.
        info.Color = (CStr(styles("color")))
        If styles.ContainsKey("background-color") Then
            info.BackColor() = CStr(styles("background-color"))
        Else
            ' When background-color is absent, white is used in ColorTranslator's HTML form.
            info.BackColor = System.Drawing.ColorTranslator.ToHtml(Color.White)
        End If
        ' The style name comes from the flags of the Font just built, so it always agrees with the
        ' branch GetFontFromDictionary took.
        If fnt.Bold = True Then
            If fnt.Italic = True Then
                info.FontStyle = "Bold Italic"
            Else
                info.FontStyle = "Bold"
            End If
        ElseIf fnt.Italic = True Then
            info.FontStyle = "Italic"
        Else
            info.FontStyle = "Regular"
        End If

        Return info
    End Function

    Public Shared Function GetAllHeadersFromGrid(ByVal ultraGrid As UltraGrid) As ColumnHeader()
        ' Only band 0 is read, and headers are returned in that band's column index order.
        Dim colCount = ultraGrid.DisplayLayout.Bands(0).Columns.Count

        Dim headers(colCount - 1) As ColumnHeader
        For i As Integer = 0 To colCount - 1
            headers(i) = ultraGrid.DisplayLayout.Bands(0).Columns(i).Header
        Next
        GetAllHeadersFromGrid = headers
    End Function

    ''' <summary>
    ''' This mirrors GetStyleInfoFromCell, but resolves the header's appearance instead of a cell's.
    ''' </summary>
    Public Shared Function GetStyleInfoFromHeader(ByVal gridHeader As Infragistics.Win.UltraWinGrid.ColumnHeader) As StyleInfo
        Dim info As New StyleInfo
        Dim sampleAppearance As New Infragistics.Win.AppearanceData
        Dim flags As Infragistics.Win.AppearancePropFlags = CType(&H1FFFFFFFFFL, Infragistics.Win.AppearancePropFlags)

        gridHeader.ResolveAppearance(sampleAppearance, flags)

        info.Color = System.Drawing.ColorTranslator.ToHtml(sampleAppearance.ForeColor)
        info.BackColor() = System.Drawing.ColorTranslator.ToHtml(sampleAppearance.BackColor)
        info.FontName() = sampleAppearance.FontData.Name
        info.Size() = CInt(sampleAppearance.FontData.SizeInPoints)
        info.FontStyle = GetFontStyle(sampleAppearance.FontData)
        Return info

    End Function

    Public Shared Function GetFontFromEditor(ByVal appearance As Infragistics.Win.AppearanceBase) As Font
        ' The font starts out Regular and is replaced only when Bold or Italic is explicitly True;
        ' a Default flag leaves it Regular.
        Dim ourFont = New Font(appearance.FontData.Name, appearance.FontData.SizeInPoints, FontStyle.Regular)

        If appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True Then
            If appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True Then
                ourFont = New Font(appearance.FontData.Name, appearance.FontData.SizeInPoints, FontStyle.Bold Or FontStyle.Italic)

            Else
                ourFont = New Font(appearance.FontData.Name, appearance.FontData.SizeInPoints, FontStyle.Bold)

            End If
        ElseIf appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True Then
            ourFont = New Font(appearance.FontData.Name, appearance.FontData.SizeInPoints, FontStyle.Italic)
        End If

        Return ourFont
    End Function

End Class
