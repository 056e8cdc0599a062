''' <summary>
''' Spreadsheet bridge. GetRangeInfo reports on a row/column block through ByRef result, message,
''' base type and table style. ApplyFilter filters by text and operator.
''' </summary>
Friend Interface IExcelBridge
    Function GetRangeInfo(ByVal firstRow As Integer, ByVal firstCol As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer, ByVal mode As Integer, ByRef result As Integer, ByRef message As String, Optional ByRef baseType As CESEnum_BaseType = 0, Optional ByRef tabStyle As ESClient10.CESEnum_TabStyle = 0) As Boolean
    Sub ApplyFilter(ByVal filterText As String, ByVal filterOperator As ESClient10.xlOperator)
End Interface
