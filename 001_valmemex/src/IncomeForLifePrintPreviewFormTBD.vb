' Shows a print-layout preview of a report whose layout is fitted to the columns of the first
' table in a supplied DataSet. On load, a report definition embedded in the assembly is copied to
' a temporary file. That file is then edited as XML: header cells take the table's column
' captions, and surplus columns are removed from the header row, column list, dataset fields, body
' row and column hierarchy. Report and table widths are set to one inch per column. The code
' assumes the template holds twenty column slots, indexes 0 to 19.
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports System.Xml
Imports System.Reflection

Public Class IncomeForLifePrintPreviewFormTBD

    ''' <summary>
    ''' Only Tables(0) of this DataSet is ever read, both for the layout edits and as the report's
    ''' data.
    ''' </summary>
    Private dataSrc As DataSet
    Private m_currentPageIndex As Integer
    Private m_streams As IList(Of Stream)

    Sub New(ByVal TheDataSet As System.Data.DataSet)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent().
        dataSrc = TheDataSet
    End Sub

    Private Sub IncomeForLifePrintPreviewForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rptPath As String = Path.GetTempFileName

        ExtractFromAssy(rptPath)

        ' This must run before ReportPath is assigned so the viewer loads the edited definition,
        ' not the raw template.
        SetupReport(rptPath)

        Me.ReportViewer1.LocalReport.ReportPath = rptPath

        ' The name "DataSet1" has to match the dataset name inside the report definition.
        Dim src As New ReportDataSource("DataSet1", dataSrc.Tables(0))
        Me.ReportViewer1.LocalReport.DataSources.Clear()
        Me.ReportViewer1.LocalReport.DataSources.Add(src)

        Me.ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        Me.ReportViewer1.RefreshReport()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub SetupReport(ByVal rptPath As String)

        Dim doc As New XmlDocument
        Dim node As XmlNode
        Dim nodetoRemove As XmlNode
        Dim dt As DataTable

        doc.Load(rptPath)

        dt = dataSrc.Tables(0)

        '*************** First deal with the column headers ****************
        Dim parentNode As XmlNode = DirectCast(doc.GetElementsByTagName("TablixRows").Item(0), XmlElement).GetElementsByTagName("TablixCells").Item(0)
        Dim index As Int16 = 0
        Do
            ' Captions are written only for existing columns; with 5 columns, slots 0 to 4 get
            ' captions and 5 to 19 are left for removal below.
            If dt.Columns.Count - 1 >= index Then
                node = parentNode.ChildNodes.Item(index)
                DirectCast(node, XmlElement).GetElementsByTagName("Value").Item(0).InnerText = dt.Columns.Item(index).Caption
            End If
            index += 1
        Loop While index <= 19

        'Also remove any extra columns
        For index = 19 To dt.Columns.Count Step -1
            ' The loop counts down so earlier indexes stay valid after each removal; with 5
            ' columns it removes indexes 19 to 5, fifteen nodes. With 20 or more columns it
            ' removes nothing.
            nodetoRemove = DirectCast(parentNode.ChildNodes.Item(index), XmlElement)
            parentNode.RemoveChild(nodetoRemove)
        Next

        '*************** now the same for the data table
        parentNode = doc.GetElementsByTagName("TablixColumns").Item(0)
        For index = 19 To dt.Columns.Count Step -1
            nodetoRemove = DirectCast(parentNode.ChildNodes.Item(index), XmlElement)
            parentNode.RemoveChild(nodetoRemove)

        Next

        parentNode = doc.GetElementsByTagName("DataSets").Item(0)
        For index = 19 To dt.Columns.Count Step -1
            ' Fields are removed from the first child of the first DataSet element, trimmed like
            ' the other column lists.
            nodetoRemove = DirectCast(parentNode.ChildNodes.Item(0).ChildNodes.Item(0), XmlElement).ChildNodes.Item(index)
            DirectCast(parentNode.ChildNodes.Item(0).ChildNodes.Item(0), XmlElement).RemoveChild(nodetoRemove)
        Next

        '********************* Do the same for the Body 
        parentNode = DirectCast(doc.GetElementsByTagName("TablixRows").Item(0), XmlElement).GetElementsByTagName("TablixCells").Item(1)
        For index = 19 To dt.Columns.Count Step -1
            nodetoRemove = DirectCast(parentNode.ChildNodes.Item(index), XmlElement)
            parentNode.RemoveChild(nodetoRemove)
        Next

        '********************and, finally, the last of this data ...
        parentNode = DirectCast(doc.GetElementsByTagName("TablixColumnHierarchy").Item(0), XmlElement).GetElementsByTagName("TablixMembers").Item(0)
        For index = 19 To dt.Columns.Count Step -1
            nodetoRemove = DirectCast(parentNode.ChildNodes.Item(index), XmlElement)
            parentNode.RemoveChild(nodetoRemove)
        Next

        '********* finally, set the width of the table itself
        Dim TmpNode As XmlNode

        TmpNode = doc.GetElementsByTagName("Report").Item(0)
        ' Child 3 of Report is set to the column count in inches, so 5 columns give "5in"; this
        ' relies on the template's child order.
        TmpNode.ChildNodes.Item(3).InnerText = dt.Columns.Count & "in"

        TmpNode = doc.GetElementsByTagName("Tablix").Item(0)
        TmpNode.ChildNodes.Item(5).InnerText = dt.Columns.Count & "in"

        ' The edited XML overwrites the temporary copy that the viewer then loads.
        doc.Save(rptPath)

    End Sub

    Private Sub ExtractFromAssy(ByVal strPath As String)
        ' Copy report file from assembly to file system

        If File.Exists(strPath) Then
            ' GetTempFileName already created an empty file, and FileMode.CreateNew below would
            ' throw if it were still there.
            File.Delete(strPath)
        End If

        Dim assy As [Assembly] = [Assembly].GetExecutingAssembly()

        Using input As Stream = assy.GetManifestResourceStream("valmemex.IncomeForLifeReport.rdlc")
            Using output As FileStream = File.Open(strPath, FileMode.CreateNew)
                CopyStream(input, output)
            End Using
        End Using
    End Sub
    Private Sub CopyStream(ByVal input As Stream, ByVal output As FileStream)
        ' An upper bound of 32767 gives a 32768-byte buffer.
        Dim buffer As Byte() = New Byte(32767) {}

        While True
            Dim read As Integer = input.Read(buffer, 0, buffer.Length)
            ' Read returns 0 once the stream is exhausted, which ends the copy.
            If read <= 0 Then
                Return
            End If
            output.Write(buffer, 0, read)
        End While
    End Sub

End Class
