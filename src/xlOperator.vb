''' <summary>
''' Switches and questions that the UI library asks of Excel.
''' </summary>
Public Class xlOperator
    Private ReadOnly m_oApp As Object

    Public Sub New(ByVal application As Object)
        m_oApp = application
    End Sub

    ''' <summary>
    ''' Whether the active sheet's printer takes that paper size; the sheet keeps its own.
    ''' </summary>
    Public Function IsSupportPaperSize(ByVal paperNo As Integer) As Boolean
        Dim setup As Object = m_oApp.ActiveSheet.PageSetup
        Dim oldSize As Object = setup.PaperSize
        Try
            setup.PaperSize = paperNo
            setup.PaperSize = oldSize
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Switches Excel's input and screen updating; False when Excel refuses.
    ''' </summary>
    Public Function EnableExcel(ByVal enable As Boolean) As Boolean
        Try
            m_oApp.Interactive = enable
            m_oApp.ScreenUpdating = enable
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
