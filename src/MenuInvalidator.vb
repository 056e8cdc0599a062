''' <summary>
''' Makes the ribbon query its callbacks again for chosen controls, with every request going through
''' RibbonInvalidator.InvalidateControl. Custom-UI groups are looked up with CustomUIState.getNode
''' and refreshed together with their direct children through InvalidateElement. Built-in Office
''' tabs, paste commands and edit commands are refreshed by fixed ids. When g_bApplyMSO2010Format is
''' off, the group methods invalidate the whole ribbon at once instead.
''' </summary>
Friend Class MenuInvalidator

    '刷新按钮
    Friend Shared Sub InvalidateBar2()
        Dim xmlNode As Xml.XmlElement

        ' Bar_2 to Bar_4 are outside InvalidateBars, which reaches only Bar_0 and Bar_1, so they
        ' each have their own method.
        xmlNode = CustomUIState.getNode("Bar_2")
        InvalidateElement(xmlNode)
    End Sub

    '刷新按钮
    Friend Shared Sub InvalidateBar3()
        Dim xmlNode As Xml.XmlElement

        xmlNode = CustomUIState.getNode("Bar_3")
        InvalidateElement(xmlNode)
    End Sub

    '刷新按钮
    Friend Shared Sub InvalidateBar4()
        Dim xmlNode As Xml.XmlElement

        xmlNode = CustomUIState.getNode("Bar_4")
        InvalidateElement(xmlNode)
    End Sub

    Friend Shared Sub InvalidateTopMenu3()
        ' The id is "TopMenu_" joined with the numeric value of the enum member.
        RibbonInvalidator.InvalidateControl("TopMenu_" & CESEnum_TopMenu.Reports)
    End Sub

    Friend Shared Sub InvalidateTopMenu2()
        RibbonInvalidator.InvalidateControl("TopMenu_" & CESEnum_TopMenu.Design)
    End Sub

    '刷新左上角图标及菜单
    Friend Shared Sub InvalidateAllMenus()
        ' In the older format a single Invalidate already refreshes every control, so the per-node
        ' walk below is skipped. The empty id forces that path in InvalidateControl.
        If Not g_bApplyMSO2010Format Then
            RibbonInvalidator.InvalidateControl("")
            Return
        End If

        Dim xmlNode As Xml.XmlElement
        xmlNode = CustomUIState.getNode("TopMenu_1")
        InvalidateElement(xmlNode)

        xmlNode = CustomUIState.getNode("Menu_33")
        InvalidateElement(xmlNode)

        ' InvalidateBars checks the format again, but it is known to be on here, so it goes
        ' straight to Bar_0 and Bar_1.
        InvalidateBars()
        LimitByProtectedWorkbook_Tabs()
    End Sub

    Friend Shared Sub InvalidateBars()
        If Not g_bApplyMSO2010Format Then
            RibbonInvalidator.InvalidateControl("")
            Return
        End If

        ' Indexes 0 and 1 give the ids Bar_0 and Bar_1.
        For i As Integer = 0 To 1
            InvalidateBar(i)
        Next
    End Sub

    Friend Shared Sub InvalidateBar(ByVal j As Integer)
        Dim xmlNode As Xml.XmlElement

        xmlNode = CustomUIState.getNode("Bar_" & j)
        InvalidateElement(xmlNode)
    End Sub

    '刷新导航条上的控件
    Friend Shared Sub InvalidateElement(ByVal xmlNode As Xml.XmlElement)
        ' Refreshes the node itself, then each direct child; grandchildren are not visited. In the
        ' older format every call invalidates the whole ribbon, so a node with three children
        ' causes four full refreshes.
        RibbonInvalidator.InvalidateControl(xmlNode)
        If xmlNode.HasChildNodes Then
            For Each node As Xml.XmlElement In xmlNode.ChildNodes
                RibbonInvalidator.InvalidateControl(node)
            Next
        End If
    End Sub
    Friend Shared Sub InvalidateElement(ByVal sXmlNodeId As String)
        ' Unlike the XmlElement overload, this refreshes only the one id and not its children.
        RibbonInvalidator.InvalidateControl(sXmlNodeId)
    End Sub

    'office的Tabs
    Private Shared Sub LimitByProtectedWorkbook_Tabs()
        ' These are built-in tab ids. In the newer format, an id that CustomUIState.getNode does
        ' not find is refreshed as a built-in Mso control.
        RibbonInvalidator.InvalidateControl("TabHome")
        RibbonInvalidator.InvalidateControl("TabInsert")
        RibbonInvalidator.InvalidateControl("TabPageLayoutExcel")
        RibbonInvalidator.InvalidateControl("TabFormulas")
        RibbonInvalidator.InvalidateControl("TabData")
        RibbonInvalidator.InvalidateControl("TabReview")
        RibbonInvalidator.InvalidateControl("TabView")
        RibbonInvalidator.InvalidateControl("TabDeveloper")
        RibbonInvalidator.InvalidateControl("TabAddIns")
    End Sub

    '刷新粘贴菜单
    Friend Shared Sub InvalidatePasteMenu()
        RibbonInvalidator.InvalidateControl("Paste")
        RibbonInvalidator.InvalidateControl("PasteMenu")
        RibbonInvalidator.InvalidateControl("PasteGallery")
        RibbonInvalidator.InvalidateControl("PasteGalleryMini")
        RibbonInvalidator.InvalidateControl("PasteSpecialDialog")
        RibbonInvalidator.InvalidateControl("PasteFormulas")
        RibbonInvalidator.InvalidateControl("PasteNoBorders")
        RibbonInvalidator.InvalidateControl("PasteTranspose")
        RibbonInvalidator.InvalidateControl("PasteLink")
        RibbonInvalidator.InvalidateControl("PasteAsHyperlink")
        RibbonInvalidator.InvalidateControl("PasteAsPicture")
        RibbonInvalidator.InvalidateControl("PastePictureLink")
        RibbonInvalidator.InvalidateControl("PasteValues")
    End Sub

    '刷新编辑菜单
    Friend Shared Sub InvalidateEditMenu()
        RibbonInvalidator.InvalidateControl("Cut")
        RibbonInvalidator.InvalidateControl("SheetInsert")
        RibbonInvalidator.InvalidateControl("SheetDelete")
        RibbonInvalidator.InvalidateControl("SheetRename")
        RibbonInvalidator.InvalidateControl("SheetMoveOrCopy")
        RibbonInvalidator.InvalidateControl("SheetHide")
        RibbonInvalidator.InvalidateControl("SheetUnhide")
        RibbonInvalidator.InvalidateControl("VisualBasic")
        RibbonInvalidator.InvalidateControl("MacroPlay")
        RibbonInvalidator.InvalidateControl("MacroRecord")
        RibbonInvalidator.InvalidateControl("MacroSecurity")
        RibbonInvalidator.InvalidateControl("ControlsGallery")
        RibbonInvalidator.InvalidateControl("DesignMode")
        RibbonInvalidator.InvalidateControl("ControlProperties")
        RibbonInvalidator.InvalidateControl("ViewCode")
        RibbonInvalidator.InvalidateControl("SheetProtect")
        RibbonInvalidator.InvalidateControl("Lock")
        ' The id follows the rename in GetCustomUiXml, which turns ReviewProtectWorkbook into
        ' ReviewProtectWorkbookMenu for the older format.
        If Not g_bApplyMSO2010Format Then
            RibbonInvalidator.InvalidateControl("ReviewProtectWorkbookMenu")
        Else
            RibbonInvalidator.InvalidateControl("ReviewProtectWorkbook")
        End If
        RibbonInvalidator.InvalidateControl("ReviewShareWorkbook")
        RibbonInvalidator.InvalidateControl("ReviewProtectAndShareWorkbook")
        RibbonInvalidator.InvalidateControl("ReviewAllowUsersToEditRanges")
    End Sub

End Class
