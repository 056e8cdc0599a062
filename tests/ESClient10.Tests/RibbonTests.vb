''' <summary>The ribbon's definition, its dynamic menus, the menu state and its refresh.</summary>
Public Class RibbonTests
    ''' <summary>
    ''' The root namespace shows which schema the ribbon XML was built for: 2006 when
    ''' g_bApplyMSO2010Format is off, 2009 when it is on.
    ''' </summary>
    Private Const Ns2006 As String = "http://schemas.microsoft.com/office/2006/01/customui"
    Private Const Ns2009 As String = "http://schemas.microsoft.com/office/2009/07/customui"

    ''' <summary>
    ''' This runs before each test: it loads the menu state, then sets the 2010 format and new
    ''' images. Individual tests turn those flags off as needed.
    ''' </summary>
    Public Sub New()
        CustomUIState.getUIState()
        g_bApplyMSO2010Format = True
        g_bApplyOldImage = False
    End Sub

    Private Shared Function Load(ByVal xml As String) As XmlDocument
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        Return doc
    End Function

    Private Shared Function Node(ByVal doc As XmlDocument, ByVal id As String) As XmlElement
        ' The lookup matches any element by its id attribute anywhere, whatever its namespace. It
        ' returns Nothing when the id is missing, which the Assert.Null checks rely on.
        Return doc.SelectSingleNode("//*[@id='" & id & "']")
    End Function

    <Fact>
    Public Sub CustomUi2010_TranslatesLabelsAndAddsContextMenus()
        ' Labels come out translated, and shape and picture context menus get their own ids such
        ' as Menu_Shape_70 and Menu_Picture_71. With new images every icon is given by imageMso,
        ' so no getImage remains.
        Dim doc As XmlDocument = Load(RibbonXmlBuilder.GetCustomUiXml())

        Assert.Equal(Ns2009, doc.DocumentElement.NamespaceURI)
        Assert.Equal("ES Client", Node(doc, "tab_0").GetAttribute("label"))
        Assert.Equal("Add Action", Node(doc, "Menu_Shape_70").GetAttribute("label"))
        Assert.Equal("All Actions", Node(doc, "Menu_Picture_71").GetAttribute("label"))
        Assert.NotNull(doc.SelectSingleNode("//*[@idMso='ReviewProtectWorkbook']"))
        Assert.Equal("Help", Node(doc, "Menu_1").GetAttribute("imageMso"))
        Assert.Empty(doc.SelectNodes("//*[@getImage]"))
    End Sub

    <Fact>
    Public Sub CustomUi2007_RenamesProtectWorkbookAndHasNoContextMenus()
        ' In the 2007 format ProtectWorkbook is referenced through the Menu idMso. contextMenus is
        ' left out because that element belongs to the 2009 schema only.
        g_bApplyMSO2010Format = False
        Dim doc As XmlDocument = Load(RibbonXmlBuilder.GetCustomUiXml())

        Assert.Equal(Ns2006, doc.DocumentElement.NamespaceURI)
        Assert.NotNull(doc.SelectSingleNode("//*[@idMso='ReviewProtectWorkbookMenu']"))
        Assert.Null(doc.SelectSingleNode("//*[local-name()='contextMenus']"))
        Assert.Equal("Design", Node(doc, "Bar_0").GetAttribute("label"))
    End Sub

    <Fact>
    Public Sub CustomUiOldImage_MovesImageMsoToGetImage()
        ' With old images each imageMso moves to an "_imageMso" attribute and names the getImage
        ' callback. Menu_5 gets no getImage, so the move applies entry by entry.
        g_bApplyOldImage = True
        Dim doc As XmlDocument = Load(RibbonXmlBuilder.GetCustomUiXml())

        Assert.Empty(doc.SelectNodes("//*[@imageMso]"))
        Assert.Equal("Help", Node(doc, "Menu_1").GetAttribute("_imageMso"))
        Assert.Equal("getImage", Node(doc, "Menu_1").GetAttribute("getImage"))
        Assert.False(Node(doc, "Menu_5").HasAttribute("getImage"))
    End Sub

    <Fact>
    Public Sub ReportsMenu_ListsFixedEntriesThenRecentCasesAfterOneSeparator()
        ' The input is "ids|names", two comma lists paired by position: 11 with Budget and 12 with
        ' Sales.
        CustomUIState.createCaseRecent("11,12|Budget,Sales")
        Dim menu As XmlDocument = Load(RibbonXmlBuilder.GetReportsMenuXml())

        ' Buttons are read directly under the menu root in document order: three fixed entries,
        ' then one per recent case.
        Dim buttons As XmlNodeList = menu.DocumentElement.SelectNodes("*[local-name()='button']")
        Assert.Equal({"Menu_4", "Menu_80", "Menu_81", "Case_11", "Case_12"}, buttons.Cast(Of XmlElement).Select(Function(b) b.GetAttribute("id")))
        Assert.Equal("Select Report", Node(menu, "Menu_4").GetAttribute("label"))
        Assert.Equal("caseSaveAs", Node(menu, "Menu_80").GetAttribute("tag"))
        Assert.Equal("caseCopyNew", Node(menu, "Menu_81").GetAttribute("tag"))
        Assert.Equal("Sales", Node(menu, "Case_12").GetAttribute("label"))
        Assert.Equal("newCase_Click", Node(menu, "Case_12").GetAttribute("onAction"))
        ' The single separator takes its id from the first recent case and sits right before that
        ' case.
        Dim separator As XmlElement = menu.DocumentElement.SelectSingleNode("*[local-name()='menuSeparator']")
        Assert.Equal("SepCase_11", separator.GetAttribute("id"))
        Assert.Same(Node(menu, "Case_11"), separator.NextSibling)
        Assert.Single(menu.DocumentElement.SelectNodes("*[local-name()='menuSeparator']"))

        ' A second call replaces the recent entries instead of adding to them.
        CustomUIState.createCaseRecent("13|Plan ""B"" <draft>")
        menu = Load(RibbonXmlBuilder.GetReportsMenuXml())
        Assert.Null(Node(menu, "Case_11"))
        Assert.Equal("Plan ""B"" <draft>", Node(menu, "Case_13").GetAttribute("label"))
    End Sub

    <Fact>
    Public Sub DesignMenu_ListsRecentTemplates()
        ' Everything after the first "|" is the name list, so "Costs|Extra" stays whole. "&" in a
        ' name becomes "-", turning "Q1 & Q2" into "Q1 - Q2".
        CustomUIState.createTmpRecent("5,6|Q1 & Q2,Costs|Extra")
        Dim menu As XmlDocument = Load(RibbonXmlBuilder.GetDesignMenuXml())

        Assert.Equal("New Template", Node(menu, "Menu_2").GetAttribute("label"))
        Assert.Equal("Q1 - Q2", Node(menu, "Tmp_5").GetAttribute("label"))
        Assert.Equal("Costs|Extra", Node(menu, "Tmp_6").GetAttribute("label"))
        Assert.Equal("openTmp_Click", Node(menu, "Tmp_6").GetAttribute("onAction"))

        ' An empty list clears the recent templates.
        CustomUIState.createTmpRecent("")
        Assert.Null(Node(Load(RibbonXmlBuilder.GetDesignMenuXml()), "Tmp_5"))
    End Sub

    <Fact>
    Public Sub ShortCut_FillsSlotsInOrderAndHidesTheRest()
        ' Slots fill in order, so 7/Alpha goes to Sht_0 and 9/Beta to Sht_1. Sht_2 onward is
        ' hidden, with an empty id and the default "Shortcuts" label.
        CustomUIState.createShortCut("7,9|Alpha,Beta")

        Assert.True(CustomUIState.ShtVisible)
        Assert.Equal("Alpha", CustomUIState.ShtLabel("Sht_0"))
        Assert.Equal("9", CustomUIState.rtId("Sht_1"))
        Assert.False(CustomUIState.Visible("Sht_2"))
        Assert.Equal("", CustomUIState.rtId("Sht_2"))
        Assert.Equal("Shortcuts", CustomUIState.ShtLabel("Sht_2"))

        ' An empty list hides the whole shortcut bar, clears every slot id, and hides Bar_2 as
        ' well.
        CustomUIState.createShortCut("")
        Assert.False(CustomUIState.ShtVisible)
        Assert.Equal("", CustomUIState.rtId("Sht_0"))
        Assert.False(CustomUIState.Visible("Bar_2"))
    End Sub

    <Fact>
    Public Sub RuleAndGroupCuts_FillTheirBars()
        ' Rule cuts take a third "|" part, the rule types, stored per slot as ruleType, so 6/Sum/3
        ' lands in RuleCut_1. Unused slots show "Rules".
        CustomUIState.createRuleCut("4,6|Check,Sum|2,3")
        Assert.True(CustomUIState.ShtRuleCutVisible)
        Assert.Equal("Sum", CustomUIState.ShtRuleLabel("RuleCut_1"))
        Assert.Equal("3", CustomUIState.getNode("RuleCut_1").GetAttribute("ruleType"))
        Assert.Equal("Rules", CustomUIState.ShtRuleLabel("RuleCut_2"))

        CustomUIState.createGrpCut("8|Team")
        Assert.True(CustomUIState.ShtGrpCutVisible)
        Assert.Equal("Team", CustomUIState.ShtGrpLabel("GrpCut_0"))
        Assert.Equal("8", CustomUIState.getNode("GrpCut_0").GetAttribute("grpId"))
        Assert.Equal("Groups", CustomUIState.ShtGrpLabel("GrpCut_1"))

        ' A bare "|" leaves no group, so the group bar is hidden.
        CustomUIState.createGrpCut("|")
        Assert.False(CustomUIState.ShtGrpCutVisible)
    End Sub

    <Fact>
    Public Sub Labels_ComeFromResourcesUnlessACustomLabelIsSet()
        ' A custom label overrides the resource text and can be read by enum or by its "Menu_" id,
        ' Menu_29 here. Setting "" restores the resource text. Top menus use "TopMenu_" plus the
        ' enum value.
        Assert.Equal("Print", CustomUIState.Label(CESEnum_MenuPara.FillPrint))
        CustomUIState.Label(CESEnum_MenuPara.FillPrint) = "Print Now"
        Assert.Equal("Print Now", CustomUIState.Label("Menu_29"))
        CustomUIState.Label(CESEnum_MenuPara.FillPrint) = ""
        Assert.Equal("Print", CustomUIState.Label(CESEnum_MenuPara.FillPrint))
        Assert.Equal("Reports", CustomUIState.Label("TopMenu_" & CESEnum_TopMenu.Reports))
    End Sub

    <Fact>
    Public Sub Visibility_MapsContextMenuIdsAndReportsUnknownIds()
        ' Visibility is stored as "0" in the node's Visible attribute. Hiding Menu_70 hides both
        ' its shape and picture context entries with the same number, while number 71 stays
        ' visible.
        CustomUIState.Visible(CESEnum_MenuPara.FillMerge) = False
        Assert.Equal("0", CustomUIState.getNode("Menu_30").GetAttribute("Visible"))
        Assert.False(CustomUIState.Visible(CESEnum_MenuPara.FillMerge))
        CustomUIState.Visible(CESEnum_TopMenu.Design) = False
        Assert.False(CustomUIState.Visible("TopMenu_2"))

        CustomUIState.Visible("Menu_70") = False
        Assert.False(CustomUIState.Visible("Menu_Shape_70"))
        Assert.False(CustomUIState.Visible("Menu_Picture_70"))
        Assert.True(CustomUIState.Visible("Menu_Picture_71"))

        ' An id without a node gives Nothing from getNode. Setting Visible on an unknown id shows
        ' the message "<id> not exists".
        Assert.Null(CustomUIState.getNode("TabHome"))
        Assert.Equal({"Nowhere not exists"}, ShownMessages(Sub() CustomUIState.Visible("Nowhere") = True))
    End Sub

    <Fact>
    Public Sub FaceId_GivesTheIconOfEachEntry()
        ' faceId gives each entry's icon number, and 0 for a value outside the enum.
        Assert.Equal(4, CustomUIState.faceId(CESEnum_MenuPara.FillPrint))
        Assert.Equal(3998, CustomUIState.faceId(CESEnum_MenuPara.Help))
        Assert.Equal(2619, CustomUIState.faceId(CESEnum_MenuPara.GatherFingerprint))
        Assert.Equal(0, CustomUIState.faceId(CType(99, CESEnum_MenuPara)))
    End Sub

    <Fact>
    Public Sub BookState_CaseBooksFollowFillPrintAndSecurity()
        ' A case book with these flags keeps Security on, and print and paste are enabled. Print
        ' then follows FillPrint's visibility. Switching to a general book re-enables print and
        ' turns Security off.
        CustomUIState.Security = True
        CustomUIState.SetBookProp(CESEnum_BookType.BkCase, True, False, True, True)
        Assert.False(CustomUIState.NotCaseBook)
        Assert.True(CustomUIState.PrintEnabled)
        Assert.True(CustomUIState.Security)
        Assert.True(CustomUIState.PasteVisible)
        Assert.False(CustomUIState.PasteVOnly)
        Assert.True(CustomUIState.TmpPropLockFormula)
        Assert.True(CustomUIState.PasteKeepFormula)
        CustomUIState.Visible(CESEnum_MenuPara.FillPrint) = False
        Assert.False(CustomUIState.PrintEnabled)

        CustomUIState.BookType = CESEnum_BookType.BkGeneral
        Assert.True(CustomUIState.PrintEnabled)
        Assert.False(CustomUIState.Security)

        CustomUIState.TabVisible = False
        ' Setting a template book makes the tab visible again and turns PasteKeepFormula off.
        CustomUIState.SetBookProp(CESEnum_BookType.BkTmp, False, True, False)
        Assert.True(CustomUIState.TabVisible)
        Assert.False(CustomUIState.PasteKeepFormula)
    End Sub

    <Fact>
    Public Sub SetRibbon_ActivatesTheAddInTab()
        ' SetRibbon works through XlMain, so XlMain is set first. With the 2010 format the tab is
        ' activated through ActivateTab.
        XlMain = New ESXlMain(New Excel.Application())
        Dim ribbon As New Excel.Ribbon()
        RibbonInvalidator.SetRibbon(ribbon)
        Assert.Equal({"ActivateTab(tab_0)"}, ribbon.Calls)

        ' Excel 2007 has no ActivateTab: the keys that reach the tab are sent instead.
        g_bApplyMSO2010Format = False
        ribbon = New Excel.Ribbon()
        RibbonInvalidator.SetRibbon(ribbon)
        Assert.Empty(ribbon.Calls)
        Assert.Equal({"%S{F6}"}, CType(XlMain.Application, Excel.Application).SentKeys)

        ' With old images ActivateTab is used even though the 2010 format is off, and no keys are
        ' sent.
        g_bApplyOldImage = True
        RibbonInvalidator.SetRibbon(ribbon)
        Assert.Equal({"ActivateTab(tab_0)"}, ribbon.Calls)
    End Sub

    <Fact>
    Public Sub InvalidateAllMenus_RefreshesCustomAndOfficeControls()
        Dim ribbon As New Excel.Ribbon()
        ' The calls SetRibbon made are cleared, so only the invalidation calls are checked.
        RibbonInvalidator.SetRibbon(ribbon)
        ribbon.Calls.Clear()

        ' In the 2010 format each custom control and Office tab is invalidated one by one, and the
        ' whole ribbon never is. In the 2007 format a single Invalidate() replaces them all.
        MenuInvalidator.InvalidateAllMenus()
        Assert.Contains("InvalidateControl(TopMenu_1)", ribbon.Calls)
        Assert.Contains("InvalidateControl(Menu_14)", ribbon.Calls)
        Assert.Contains("InvalidateControl(Menu_33)", ribbon.Calls)
        Assert.Contains("InvalidateControl(TopMenu_2)", ribbon.Calls)
        Assert.Contains("InvalidateControl(Menu_15)", ribbon.Calls)
        Assert.Contains("InvalidateControlMso(TabHome)", ribbon.Calls)
        Assert.Contains("InvalidateControlMso(TabAddIns)", ribbon.Calls)
        Assert.DoesNotContain("Invalidate()", ribbon.Calls)

        ribbon.Calls.Clear()
        g_bApplyMSO2010Format = False
        MenuInvalidator.InvalidateAllMenus()
        Assert.Equal({"Invalidate()"}, ribbon.Calls)
    End Sub
End Class
