' Shows the first table of a supplied DataSet in a ReportViewer, using an RDLC report definition
' embedded in the assembly. The constructor copies that resource to a temp file and has
' SetupReport rewrite its XML. The rewrite gives header cells the table's column captions, removes
' template cells and columns beyond the table's column count, and fits column widths to an 8.5
' inch page. Only then is the viewer pointed at the file and given the table. SetupReport reads
' dataSrc, so dataSrc must be assigned before that call.
Imports System.Xml
Imports Microsoft.Reporting.WinForms

Public Class IncomeForLifeReportPreviewUC
    ''' <summary>
    ''' Table 0 supplies both the report rows and the captions and column count that shape the
    ''' layout.
    ''' </summary>
    Dim dataSrc As DataSet
    Sub New(ByVal TheDataSet As DataSet)

        ' This call is required by the designer.
        InitializeComponent()
        dataSrc = TheDataSet
        'Add any initialization after the InitializeComponent() call.
        Dim rptStyleTempPath As String = System.IO.Path.GetTempFileName
        ExtractFromAssy(rptStyleTempPath)
        ' Must run after extraction and before ReportPath is set, so the viewer loads the
        ' rewritten layout.
        Call SetupReport(rptStyleTempPath)
        ReportViewer1.LocalReport.ReportPath = rptStyleTempPath
        ' The name has to match the data set name declared inside the report definition.
        Dim rptDs As ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("dsIncomeForLifeReportDataSet", dataSrc.Tables(0))
        ReportViewer1.LocalReport.DataSources.Clear()
        ReportViewer1.LocalReport.DataSources.Add(rptDs)
        ReportViewer1.LocalReport.DisplayName = "ds"
        ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        ReportViewer1.RefreshReport()

    End Sub

    Private Sub SetupReport(ByVal rptPath As String)

        Dim rptXml As XmlDocument = New XmlDocument
        ' With no resolver, loading does not fetch external entities or DTDs.
        rptXml.XmlResolver = Nothing
        rptXml.Load(rptPath)
        Dim ds As DataTable = dataSrc.Tables(0)
        ' The first two columns get a fixed narrow width, and the third does too when its caption
        ' contains " Age".
        Dim NumberOfCellsToFix As Integer = 2

        If ds.Columns(2).Caption.Contains(" Age") Then
            NumberOfCellsToFix = NumberOfCellsToFix + 1
        End If


        ' The first TablixCells holds the header row, one cell per template column.
        Dim xCellCol As XmlNode = CType(rptXml.GetElementsByTagName("TablixRows").Item(0), XmlElement).GetElementsByTagName("TablixCells").Item(0)
        Dim nCellCount As Integer = xCellCol.ChildNodes.Count

        Dim xCell As XmlNode = Nothing
        Dim xRemCell As XmlNode = Nothing
        For iIndex As Int16 = 0 To nCellCount - 1
            If ds.Columns.Count - 1 >= iIndex Then
                xCell = xCellCol.ChildNodes.Item(iIndex)
                CType(xCell, XmlElement).GetElementsByTagName("Value").Item(0).InnerText = ds.Columns(iIndex).Caption
            End If

        Next


        ' Runs backwards so each removal leaves the lower indices unshifted; with 10 template
        ' cells and 7 columns it removes indices 9, 8, 7, and it does nothing when the columns
        ' cover every cell.
        For iIndex As Int16 = nCellCount - 1 To ds.Columns.Count Step -1
            xRemCell = CType(xCellCol.ChildNodes.Item(iIndex), XmlElement)
            xCellCol.RemoveChild(xRemCell)
        Next

        ' Removes the columns from the Tablix Columns section;
        xCellCol = rptXml.GetElementsByTagName("TablixColumns").Item(0)
        For iIndex As Int16 = nCellCount - 1 To ds.Columns.Count Step -1

            xRemCell = CType(xCellCol.ChildNodes.Item(iIndex), XmlElement)
            xCellCol.RemoveChild(xRemCell)
        Next

        xCellCol = rptXml.GetElementsByTagName("DataSets").Item(0)
        For iIndex As Int16 = nCellCount - 1 To ds.Columns.Count Step -1
            xRemCell = CType(xCellCol.ChildNodes.Item(0).ChildNodes.Item(0), XmlElement).ChildNodes.Item(iIndex)
        Next


        ' Removes the Values from the Collumns
        xCellCol = CType(rptXml.GetElementsByTagName("TablixRows").Item(0), XmlElement).GetElementsByTagName("TablixCells").Item(1)
        For iIndex As Int16 = nCellCount - 1 To ds.Columns.Count Step -1

            xRemCell = CType(xCellCol.ChildNodes.Item(iIndex), XmlElement)

            xCellCol.RemoveChild(xRemCell)
        Next

        ' Removes the columns from the Tablix Columns section;
        xCellCol = CType(rptXml.GetElementsByTagName("TablixColumnHierarchy").Item(0), XmlElement).GetElementsByTagName("TablixMembers").Item(0)
        For iIndex As Int16 = nCellCount - 1 To ds.Columns.Count Step -1

            xRemCell = CType(xCellCol.ChildNodes.Item(iIndex), XmlElement)

            xCellCol.RemoveChild(xRemCell)
        Next

        Dim pageWidth As Double = 8.5
        Dim AllocatedWidthForNameColumn As Double = (1.04)
        Dim allocatedWidthForFixedColumns As Double = 0.5 * NumberOfCellsToFix
        Dim AvailableWidth As Double = pageWidth - AllocatedWidthForNameColumn - allocatedWidthForFixedColumns
        ' Example: 8 columns with 3 fixed gives (8.5 - 1.04 - 1.5) / 5 = 1.192, truncated below to
        ' 1.19.
        Dim individualCellWidth As Double = AvailableWidth / (ds.Columns.Count - NumberOfCellsToFix)
        individualCellWidth = Math.Truncate(individualCellWidth * 100) / 100

        ' First child of first child of the Tablix is taken as its column list, and each column's
        ' first child as its Width.
        Dim xTableColumns As XmlNode = rptXml.GetElementsByTagName("Tablix").Item(0).ChildNodes.Item(0).ChildNodes.Item(0)
        Dim xColumn As XmlNode
        Dim xWidth As XmlNode

        For icount As Integer = 0 To xTableColumns.ChildNodes.Count - 1
            xColumn = xTableColumns.ChildNodes.Item(icount)
            xWidth = xColumn.ChildNodes.Item(0)

            ' Fixed columns are written as 0.4in, though the width budget reserved 0.5in for each.
            If icount < NumberOfCellsToFix Then
                xWidth.InnerText = "0.4in"
            Else
                ' Invariant culture keeps the decimal point a period whatever the machine locale.
                xWidth.InnerText = individualCellWidth.ToString(Globalization.CultureInfo.InvariantCulture) & "in"
            End If

        Next

        ' Saved over the same temp path that the constructor then assigns as ReportPath.
        rptXml.Save(rptPath)
    End Sub

    Private Sub ExtractFromAssy(ByVal strPath As String)

        If System.IO.File.Exists(strPath) Then System.IO.File.Delete(strPath)

        Dim assy As System.Reflection.Assembly
        assy = System.Reflection.Assembly.GetExecutingAssembly

        Using strm As IO.Stream = assy.GetManifestResourceStream("valmemex.IncomeForLifeReport.rdlc")
            Using strmFile As IO.FileStream = IO.File.Open(strPath, IO.FileMode.CreateNew)
                CopyStream(strm, strmFile)
            End Using
        End Using
    End Sub

    Private Sub CopyStream(ByVal input As IO.Stream, ByVal output As IO.FileStream)
        ' 32768-byte buffer; Read returning 0 marks end of stream and ends the copy.
        Dim buffer(32767) As Byte
        Dim ct As Integer = 0
        Do
            ct = input.Read(buffer, 0, buffer.Length)
            If ct <= 0 Then
                Exit Do
            End If
            output.Write(buffer, 0, ct)
        Loop
    End Sub

    ''' <summary>
    ''' Re-renders with the already bound data source and rewritten layout.
    ''' </summary>
    Public Sub RefreshReport()
        ReportViewer1.RefreshReport()
    End Sub

End Class
