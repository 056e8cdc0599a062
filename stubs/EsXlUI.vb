' Stand-in for EsXlUI, the add-in's UI library: its event source. The library's own forms raise
' these events on every live ESXlUIEvent through the Raise* methods, and read back what the
' handlers leave in the ByRef arguments.
Namespace EsXlUI
    Public Class ESXlUIEvent
        Public Event OpenCellSelector(ByRef locationName As String)
        Public Event ReLogin()
        Public Event IsSupportPaperSize(ByVal paperNo As Integer, ByRef ans As Boolean)
        Public Event EnableExcel(ByVal enable As Boolean, ByRef ans As Boolean)

        Private Shared ReadOnly m_oSources As New List(Of ESXlUIEvent)

        Public Sub New()
            m_oSources.Add(Me)
        End Sub

        Public Shared Function RaiseOpenCellSelector(ByVal locationName As String) As String
            For Each source As ESXlUIEvent In m_oSources
                source.OpenCellSelectorEvent?.Invoke(locationName)
            Next
            Return locationName
        End Function

        Public Shared Sub RaiseReLogin()
            For Each source As ESXlUIEvent In m_oSources
                source.ReLoginEvent?.Invoke()
            Next
        End Sub

        Public Shared Function RaiseIsSupportPaperSize(ByVal paperNo As Integer) As Boolean
            Dim ans As Boolean
            For Each source As ESXlUIEvent In m_oSources
                source.IsSupportPaperSizeEvent?.Invoke(paperNo, ans)
            Next
            Return ans
        End Function

        Public Shared Function RaiseEnableExcel(ByVal enable As Boolean) As Boolean
            Dim ans As Boolean
            For Each source As ESXlUIEvent In m_oSources
                source.EnableExcelEvent?.Invoke(enable, ans)
            Next
            Return ans
        End Function
    End Class
End Namespace
