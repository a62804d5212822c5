''' <summary>
''' Compares grid cells by column key and row number.
''' </summary>
Public Class MyEqualityComparer
    Implements IEqualityComparer(Of CellID)

    Public Overloads Function Equals(ByVal x As CellID, ByVal y As CellID) As Boolean Implements IEqualityComparer(Of CellID).Equals
        Return x.colKey = y.colKey AndAlso x.rowNo = y.rowNo
    End Function

    Public Overloads Function GetHashCode(ByVal obj As CellID) As Integer Implements IEqualityComparer(Of CellID).GetHashCode
        Return If(obj.colKey, "").GetHashCode() Xor obj.rowNo
    End Function
End Class
