''' <summary>
''' Shares documents of the workbooks Excel has open.
''' </summary>
Public Class ESShareDocHelper
End Class
