''' <summary>
''' Drives Excel's own UI where the ribbon offers no call for it.
''' </summary>
Friend Class ScreenCaptureHelper
    Friend Enum ck
        kActiveRibbonTab
    End Enum

    ''' <summary>
    ''' Sends keys to the application; for kActiveRibbonTab they move the focus to the add-in's tab.
    ''' </summary>
    Friend Shared Sub CallFunctionUi(ByVal key As ck, ByVal keys As String, ByVal arg As Object)
        XlMain.Application.SendKeys(keys)
    End Sub
End Class
