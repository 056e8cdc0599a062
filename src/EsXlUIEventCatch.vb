' Relays events from an ESXlUIEvent instance to shared objects. Cell-selector and re-login
' requests are forwarded, and paper-size and Excel-enable queries return the [Operator] result to
' the caller through the ByRef ans argument.
Imports EsXlUI.ESXlUIEvent


Public Class EsXlUIEventCatch
    Private WithEvents m_oESxlUIEvent As New EsXlUI.ESXlUIEvent

    Private Shared Sub OpenCellSelector(ByRef locationName As String) Handles m_oESxlUIEvent.OpenCellSelector
        XlMain.OpenCellSelector(locationName)
    End Sub

    Private Shared Sub ReLogin() Handles m_oESxlUIEvent.ReLogin
        ESXlMain.ReLogin()
    End Sub

    Public Shared Sub OnIsSupportPaperSize(ByVal paperNo As Integer, ByRef ans As Boolean) Handles m_oESxlUIEvent.IsSupportPaperSize
        ans = [Operator].IsSupportPaperSize(paperNo)
    End Sub

    Public Shared Sub OnEnableExcel(ByVal enable As Boolean, ByRef ans As Boolean) Handles m_oESxlUIEvent.EnableExcel
        ans = [Operator].EnableExcel(enable)
    End Sub
End Class
