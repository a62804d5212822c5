' Pairs a column key with a row number to identify one cell.
Imports System.Runtime.Serialization.Formatters.Binary

Imports NHibernate
Imports NHibernate.Cfg

Public Structure CellID
    Public colKey As String
    Public rowNo As Integer
End Structure
