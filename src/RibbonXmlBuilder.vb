' Builds ribbon XML strings: the main custom UI read through CustomUIState.readFile, and the
' contents of two dynamic top menus. Both replace numeric labels with strings from
' ResourceExternal, using "R" plus the number as the key. The main XML is adjusted to the
' g_bApplyMSO2010Format and g_bApplyOldImage flags before it is parsed and serialized. The menu
' XML is concatenated from the nodes that CustomUIState.getDynamicMenuNode returns.
Imports System.Xml

Friend Class RibbonXmlBuilder

    Friend Shared Function GetCustomUiXml() As String
        Dim sXml As String = CustomUIState.readFile("CustomUI")

        If Not g_bApplyMSO2010Format Then '旧版本就不要追加的菜单，以免加载出错
            ' This is a plain string replace, so every occurrence of the text is renamed, whatever
            ' attribute it sits in.
            sXml = sXml.Replace("ReviewProtectWorkbook", "ReviewProtectWorkbookMenu")
        End If

        If g_bApplyMSO2010Format Then
            Dim enmFormat As String = "http://schemas.microsoft.com/office/{0}/customui"
            Dim sContextMenu1, sContextMenu2 As String
            Dim sContextMenus As String

            ' The shape and picture context menus each get a separator, two buttons with ids
            ' ending in 70 and 71, and a closing separator, all placed before the built-in Cut
            ' item. Their numeric labels are resolved in the loop below.
            sContextMenu1 = "<contextMenu idMso=""ContextMenuShape""><menuSeparator id=""Sep_s" & _
                (70).ToString() & """ insertBeforeMso=""Cut""/>" & _
                "<button id=""Menu_Shape_" & (70).ToString() & """ label=""28878"" tag=""addAct"" getVisible=""getVisible"" " & _
                "insertBeforeMso=""Cut"" onAction=""Button_Click"" /><button id=""Menu_Shape_" & (71).ToString() & """ label=""28879"" tag=""allAct"" getVisible=""getVisible""  " & _
                "insertBeforeMso=""Cut"" onAction=""Button_Click"" /><menuSeparator id=""Sep_s" & _
                (71).ToString() & """ insertBeforeMso=""Cut""/></contextMenu>"
            sContextMenu2 = "<contextMenu idMso=""ContextMenuPicture""><menuSeparator id=""Sep_p" & _
                (70).ToString() & """ insertBeforeMso=""Cut""/>" & _
                "<button id=""Menu_Picture_" & (70).ToString() & """ label=""28878"" tag=""addAct"" getVisible=""getVisible"" " & _
                "insertBeforeMso=""Cut"" onAction=""Button_Click"" /><button id=""Menu_Picture_" & (71).ToString() & """ label=""28879"" tag=""allAct"" getVisible=""getVisible"" " & _
                "insertBeforeMso=""Cut"" onAction=""Button_Click"" /><menuSeparator id=""Sep_p" & _
                (71).ToString() & """ insertBeforeMso=""Cut""/></contextMenu>"
            sContextMenus = String.Format("<contextMenus>{0}{1}</contextMenus>", sContextMenu1, sContextMenu2)
            ' Switches the namespace to the newer customUI schema and inserts the context menus
            ' just before the closing tag, so they are added only in the newer format.
            sXml = sXml.Replace(String.Format(enmFormat, "2006/01"), String.Format(enmFormat, "2009/07")). _
                     Replace("</customUI>", sContextMenus & "</customUI>")

        End If

        Dim oDoc As XmlDocument = New XmlDocument
        Dim oNodes As XmlNodeList

        oDoc.LoadXml(sXml)

        ' Selects descendants of the root whose label attribute exists and is not empty; elements
        ' without a label never match.
        oNodes = oDoc.DocumentElement.SelectNodes(".//*[@label!='']")

        Dim sLabel As String = ""
        For Each oNode As XmlElement In oNodes
            sLabel = oNode.GetAttribute("label")
            ' For example, label "28878" becomes the string from LoadResString("R28878"); labels
            ' that are not numeric are kept as written.
            If IsNumeric(sLabel) Then
                sLabel = ResourceExternal.LoadResString("R" & sLabel)

                oNode.SetAttribute("label", sLabel)
            End If
        Next

        ' Moves imageMso into _imageMso and points getImage at the getImage callback, so Office
        ' asks that callback for the picture instead of using the built-in image.
        If g_bApplyOldImage Then
            oNodes = oDoc.DocumentElement.SelectNodes(".//*[@imageMso!='']")
            For Each oNode As XmlElement In oNodes
                oNode.SetAttribute("_imageMso", oNode.Attributes.ItemOf("imageMso").Value)
                oNode.SetAttribute("getImage", "getImage")
                oNode.RemoveAttribute("imageMso")
            Next
        End If
        Return oDoc.OuterXml
    End Function

    '创建报表工具菜单
    Friend Shared Function GetReportsMenuXml() As String
        Return GetDynamicMXml(CESEnum_TopMenu.Reports)
    End Function
    '创建设计菜单
    Friend Shared Function GetDesignMenuXml() As String
        Return GetDynamicMXml(CESEnum_TopMenu.Design)
    End Function

    '获取动态菜单字符串
    Private Shared Function GetDynamicMXml(ByVal m As CESEnum_TopMenu) As String
        Dim sRet As String = ""
        Dim xmlNodM As XmlElement = CustomUIState.getDynamicMenuNode(m)
        ' Returns an empty string when there is no menu node for m.
        If xmlNodM Is Nothing Then
            Return sRet
        End If

        Dim sMxml As String = "<menu xmlns=""http://schemas.microsoft.com/office/2006/01/customui"">" & vbCrLf
        Dim sLabel As String = ""
        Dim onPre As String = ""

        For Each nd As XmlElement In xmlNodM.ChildNodes
            With nd
                ' A beginGroup attribute with any value adds a separator, with id "Sep" plus the
                ' button id, before the button.
                If .Attributes.GetNamedItem("beginGroup") IsNot Nothing Then
                    sMxml &= "<menuSeparator id=""Sep" & .GetAttribute("id") & """ />" & vbCrLf
                End If
                ' For ids containing Menu_, Label is a resource number, so Label "100" loads R100;
                ' other labels are used as written. Escape then keeps the text valid inside the
                ' double-quoted attribute.
                If .GetAttribute("id").Contains("Menu_") Then
                    sLabel = ResourceExternal.LoadResString("R" & .GetAttribute("Label"))
                Else
                    sLabel = .GetAttribute("Label")
                End If
                sLabel = System.Security.SecurityElement.Escape(sLabel)

                onPre = .GetAttribute("onAction")
                ' These two tip values give buttons whose enabled and visible states both come
                ' from the getVisible callback, with a tag and a built-in image. Every other entry
                ' gets a plain button.
                If .GetAttribute("tip") = "caseSaveAs" Then
                    sMxml &= "<button id=""" & .GetAttribute("id") & """ label=""" & sLabel & """  getEnabled=""getVisible"" getVisible=""getVisible"" tag=""caseSaveAs"" " & _
                        "imageMso=""FileSaveAs"" onAction=""" & onPre & """ />" & vbCrLf
                ElseIf .GetAttribute("tip") = "caseCopyNew" Then
                    sMxml &= "<button id=""" & .GetAttribute("id") & """ label=""" & sLabel & """  getEnabled=""getVisible"" getVisible=""getVisible"" tag=""caseCopyNew"" " & _
                        "imageMso=""Copy"" onAction=""" & onPre & """ />" & vbCrLf
                Else
                    sMxml &= "<button id=""" & .GetAttribute("id") & """ label=""" & sLabel & """ " & _
                       " onAction=""" & onPre & """ />" & vbCrLf
                End If

            End With
        Next
        sMxml &= "</menu>"

        sRet = sMxml

        Return sRet
    End Function

End Class
