Imports EsXlUI

''' <summary>The UI library's events, answered through ESXlMain and xlOperator.</summary>
Public Class EventTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts the add-in afresh and works
    ''' on the Excel application it connected to.
    ''' </summary>
    Private ReadOnly m_oXl As Excel.Application = StartAddIn().Xl

    <Fact>
    Public Sub IsSupportPaperSize_AsksThePrinterAndKeepsTheSheetsSize()
        ' The sheet's paper size is set to 1 first, so the last check can show that asking about
        ' sizes 9 and 8 leaves the sheet's own setting in place.
        m_oXl.ActiveSheet.PageSetup.PaperSize = 1

        Assert.True(ESXlUIEvent.RaiseIsSupportPaperSize(9))
        Assert.False(ESXlUIEvent.RaiseIsSupportPaperSize(8))
        Assert.Equal(1, m_oXl.ActiveSheet.PageSetup.PaperSize)
    End Sub

    <Fact>
    Public Sub EnableExcel_SwitchesInputAndScreenUpdating()
        ' Disabling turns off both user input and screen updating, and enabling turns both back
        ' on. The event returns True either way.
        Assert.True(ESXlUIEvent.RaiseEnableExcel(False))
        Assert.False(m_oXl.Interactive)
        Assert.False(m_oXl.ScreenUpdating)

        Assert.True(ESXlUIEvent.RaiseEnableExcel(True))
        Assert.True(m_oXl.Interactive)
        Assert.True(m_oXl.ScreenUpdating)
    End Sub

    <Fact>
    Public Sub OpenCellSelector_ReturnsThePickedRangeOrKeepsTheTextOnCancel()
        ' A picked range comes back as an absolute upper-case address without its sheet name. An
        ' empty pick returns the given address with the sheet name stripped, and Nothing returns
        ' the text unchanged.
        m_oXl.UserPick = "b2:c4"
        Assert.Equal("$B$2:$C$4", ESXlUIEvent.RaiseOpenCellSelector("Sheet1!$A$1"))

        m_oXl.UserPick = ""
        Assert.Equal("$D$7", ESXlUIEvent.RaiseOpenCellSelector("Sheet1!$D$7"))

        m_oXl.UserPick = Nothing
        Assert.Equal("Sheet1!$A$1", ESXlUIEvent.RaiseOpenCellSelector("Sheet1!$A$1"))
    End Sub

    <Fact>
    Public Sub ReLogin_LoadsTheCurrentUserAgainAndShowsAFailure()
        ' Re-login reloads the user for loginInfo.userId. An id with no matching user shows "user
        ' not found" messages and leaves the current user as it was.
        ConnState.loginInfo.userId = 8
        ESXlUIEvent.RaiseReLogin()
        Assert.Equal("Bob", CurrentUser.Name)

        ConnState.loginInfo.userId = 99
        Dim shown As List(Of String) = ShownMessages(AddressOf ESXlUIEvent.RaiseReLogin)
        Assert.NotEmpty(shown)
        Assert.All(shown, Sub(msg) Assert.Equal("user not found: 99", msg))
        Assert.Equal("Bob", CurrentUser.Name)
    End Sub
End Class
