''' <summary>
''' Data set behind the income-for-life report preview: one table "DataTable1" whose generic
''' columns DataColumn1..DataColumn20 are the fields the embedded report template names.
''' </summary>
Public Class IncomeForLifeReportDataSet
    Inherits System.Data.DataSet

    Public Sub New()
        Dim table As New DataTable("DataTable1")
        For i As Integer = 1 To 20
            table.Columns.Add("DataColumn" & i, GetType(String))
        Next
        Tables.Add(table)
    End Sub
End Class
