''' <summary>Excel loads the add-in, which sets itself going.</summary>
Public Class StartTests
    <Fact>
    Public Sub OnConnection_SetsTheAddInGoing()
        ' Starting at version "16.0" turns on both the 2010 format and old images, and binds
        ' XlMain to the given application. The user, the design ACL and the save-form setting are
        ' loaded from the tests' server data.
        Dim started = StartAddIn()

        Assert.True(g_bApplyMSO2010Format)
        Assert.True(g_bApplyOldImage)
        Assert.Same(started.Xl, XlMain.Application)
        Assert.Equal("Alice", CurrentUser.Name)
        Assert.Equal("3,7", AclRule.DesignAllUserIds)
        Assert.True(DataGateway.UseNewSaveForm("frmSave", 2))

        ' The ribbon XML is requested for the workbook ribbon id. onLoad then hands over the
        ' ribbon, and the add-in activates its tab.
        Dim ribbonXml As String = started.AddIn.GetCustomUI("Microsoft.Excel.Workbook")
        Assert.Contains("label=""ES Client""", ribbonXml)
        Dim ribbon As New Excel.Ribbon()
        started.AddIn.onLoad(ribbon)
        Assert.Equal({"ActivateTab(tab_0)"}, ribbon.Calls)
    End Sub

    <Fact>
    Public Sub Excel2007_GetsThe2007Ribbon()
        ' Version "12.0" turns the 2010 format off, so GetCustomUI returns the 2007 XML.
        Dim started = StartAddIn("12.0")

        Assert.False(g_bApplyMSO2010Format)
        Assert.Contains("ReviewProtectWorkbookMenu", started.AddIn.GetCustomUI("Microsoft.Excel.Workbook"))
    End Sub

    <Fact>
    Public Sub RibbonCallbacks_AnswerFromTheMenuState()
        Dim addIn As Connect = StartAddIn().AddIn
        ' The callbacks below are asked after GetCustomUI and the four fills, and each answers by
        ' control id. The labels and visibility come from the slots, TopMenu_3 lists the recent
        ' cases, TopMenu_2 holds the design menu, and Menu_29 gives a 16-pixel-wide icon.
        addIn.GetCustomUI("Microsoft.Excel.Workbook")
        CustomUIState.createShortCut("7|Alpha")
        CustomUIState.createRuleCut("4|Check|2")
        CustomUIState.createGrpCut("8|Team")
        CustomUIState.createCaseRecent("11|Budget")

        Assert.Equal("Alpha", addIn.getLabel(New Excel.RibbonControl("Sht_0")))
        Assert.Equal("Check", addIn.getLabel(New Excel.RibbonControl("RuleCut_0")))
        Assert.Equal("Team", addIn.getLabel(New Excel.RibbonControl("GrpCut_0")))
        Assert.Equal("Print", addIn.getLabel(New Excel.RibbonControl("Menu_29")))
        Assert.True(addIn.getVisible(New Excel.RibbonControl("Sht_0")))
        Assert.False(addIn.getVisible(New Excel.RibbonControl("Sht_1")))
        Assert.Contains("id=""Case_11""", addIn.getContent(New Excel.RibbonControl("TopMenu_3")))
        Assert.Contains("id=""Menu_2""", addIn.getContent(New Excel.RibbonControl("TopMenu_2")))
        Dim icon As Drawing.Bitmap = addIn.getImage(New Excel.RibbonControl("Menu_29"))
        Assert.Equal(16, icon.Width)
    End Sub
End Class
