' Holds the ribbon and menu layout in memory, loaded from an XML file embedded in the assembly,
' and lets the rest of the program read and change each element's label, visibility and command
' id. Elements are found by their "id" attribute through a shared cache that getUIState fills, so
' getUIState must run before any other member. The create* routines rebuild the dynamic parts of
' the layout (shortcut bars and recent-item lists) from strings packed with "|" and ",". A shared
' BookState records flags about the current workbook, and some properties here combine those flags
' with menu visibility.
Imports System.Xml

Friend Class CustomUIState
    ''' <summary>
    ''' The single shared copy of the workbook flags. Because BookState is a structure, the
    ''' properties below change its fields in place through this field.
    ''' </summary>
    Private Shared m_oBookState As BookState
    ''' <summary>
    ''' Groups the per-workbook flags. NotCaseBook is kept equal to "Bk is not BkCase" by
    ''' SetBookProp and the BookType setter.
    ''' </summary>
    Public Structure BookState
        Dim TabVisible As Boolean
        Dim NotCaseBook As Boolean
        Dim Paste As Boolean
        Dim PasteVOnly As Boolean
        Dim Security As Boolean
        Dim Bk As CESEnum_BookType
        Dim TmpPropLockFormula As Boolean
        Dim PasteKeepFormula As Boolean

        ''' <summary>
        ''' PasteKeepFormula is not a parameter, so it keeps its default of False when this
        ''' constructor is used.
        ''' </summary>
        Public Sub New(ByVal bTabVisible As Boolean, ByVal bNotCaseBook As Boolean, ByVal bPaste As Boolean,
                ByVal bPasteVOnly As Boolean, ByVal bSecurity As Boolean, ByVal bookType As CESEnum_BookType, ByVal bTmpPropLockFormula As Boolean)
            TabVisible = bTabVisible
            NotCaseBook = bNotCaseBook
            Paste = bPaste
            PasteVOnly = bPasteVOnly
            Security = bSecurity
            Bk = bookType
            TmpPropLockFormula = bTmpPropLockFormula
        End Sub
    End Structure


    ''' <summary>
    ''' Reads the embedded resource named "&lt;namespace of this class&gt;.&lt;fileName&gt;.xml"
    ''' into a single string. For example, fileName "CustomUIState" in namespace N reads resource
    ''' "N.CustomUIState.xml".
    ''' </summary>
    Friend Shared Function readFile(ByVal fileName As String) As String
        Dim asm As System.Reflection.Assembly = GetType(CustomUIState).Assembly
        Dim s As System.IO.Stream = asm.GetManifestResourceStream(GetType(CustomUIState).Namespace + "." + fileName + ".xml")
        Dim sw As New System.IO.StreamReader(s)
        Dim MenuXml As String = sw.ReadToEnd()
        sw.Close()
        sw = Nothing
        s.Close()
        s = Nothing
        asm = Nothing
        Return MenuXml
    End Function

    ''' <summary>
    ''' Cache from id to element, shared by getNode and the list builders. Entries are added during
    ''' loading, on cache misses and for generated buttons, and removed when createRecent deletes
    ''' buttons.
    ''' </summary>
    Private Shared m_hMenu As New Dictionary(Of String, XmlElement)
    Private Shared m_oXml As New XmlDocument
    Private Shared m_oRoot As XmlElement
    ''' <summary>
    ''' Loads the embedded layout and rebuilds the id cache. Calling it again discards all runtime
    ''' changes to labels, visibility and generated lists.
    ''' </summary>
    Friend Shared Sub getUIState()
        Dim UIXml As String = readFile("CustomUIState") '获得Xml内容
        ' With no resolver, LoadXml does not fetch external DTDs or entities.
        m_oXml.XmlResolver = Nothing
        m_oXml.LoadXml(UIXml)
        m_oRoot = m_oXml.DocumentElement
        m_hMenu.Clear()
        ' Indexes every element that has an id. Dictionary.Add throws on a repeated key, so ids in
        ' the XML must be unique.
        Dim oList As XmlNodeList = m_oRoot.SelectNodes(".//*[@id]")
        Dim oNode As XmlNode
        For Each oNode In oList
            m_hMenu.Add(CType(oNode, XmlElement).GetAttribute("id"), CType(oNode, XmlElement))
        Next
    End Sub
    ''' <summary>
    ''' Returns the element for an id, using the cache first. Ids for shape and picture variants map
    ''' to the same element as the base id.
    ''' </summary>
    Friend Shared Function getNode(ByVal Id As String) As XmlElement
        ' For example, "Menu_Shape_12" and "Menu_Picture_12" both become "Menu_12".
        If Id.Contains("_Shape_") OrElse Id.Contains("_Picture_") Then
            Id = Id.Replace("_Shape_", "_").Replace("_Picture_", "_")
        End If

        If m_hMenu.ContainsKey(Id) Then
            Return m_hMenu(Id)
        Else
            ' On a cache miss, searches the loaded tree and caches the result. If nothing matches,
            ' Nothing is cached and is returned for later calls as well.
            Dim oNode As XmlElement = m_oRoot.SelectSingleNode(".//*[@id = '" + Id + "']")
            m_hMenu.Add(Id, oNode)
            Return oNode
        End If
    End Function

    ''' <summary>
    ''' Top-menu elements use ids made of the "TopMenu_" prefix followed by the enum value.
    ''' </summary>
    Friend Shared Function getDynamicMenuNode(ByVal Id As CESEnum_TopMenu) As XmlElement
        Return getNode(topPrefix & Id)
    End Function

    ''' <summary>
    ''' Recent templates go under the Design top menu and recent cases under Reports. Each gets its
    ''' own id prefix and onAction handler name.
    ''' </summary>
    Friend Shared Sub createTmpRecent(ByVal strLists As String)
        createRecent(CESEnum_TopMenu.Design, tmpPrefix, strLists, openTmp)
    End Sub
    Friend Shared Sub createCaseRecent(ByVal strLists As String)
        createRecent(CESEnum_TopMenu.Reports, casePrefix, strLists, newCase)
    End Sub
    ''' <summary>
    ''' Fills the fixed children of Bar_2 from "ids|captions", where each part is comma-separated.
    ''' Children are reused, never added. Ids beyond the child count are ignored, and children
    ''' beyond the id count are blanked and hidden.
    ''' </summary>
    Friend Shared Sub createShortCut(ByVal strLists As String)
        Dim menuNode As XmlElement = getNode("Bar_2")
        Dim child As XmlElement
        Dim rtIds As Array = Nothing
        Dim captions As Array = Nothing
        Dim cutCount As Integer = 0

        ' An empty string or a lone "|" leaves cutCount at 0, which hides the bar and every child.
        ' Any other input must contain a "|", and captions must have an entry for each shown id.
        If Not [String].IsNullOrEmpty(strLists) AndAlso strLists.Length > 0 AndAlso strLists <> "|" Then
            Dim cutArrays As Array = Split(strLists, "|")
            rtIds = Split(cutArrays.GetValue(0).ToString(), ",")
            captions = Split(cutArrays.GetValue(1).ToString(), ",")
            cutCount = rtIds.Length
        End If
        ' The bar's Visible attribute holds the count, not 0 or 1. ShtVisible treats any count
        ' above zero as visible. For example, "a,b|X,Y" gives count 2.
        menuNode.SetAttribute("Visible", cutCount)
        Dim chIndex As Integer = 0
        Dim rtId As String = ""
        Dim caption As String = ""
        Dim vis As String = "0"

        ' For "a,b|X,Y", the first child becomes Label X, rtId a, Visible 1, and the second
        ' becomes Label Y, rtId b, Visible 1. Every later child gets empty values and Visible 0.
        For Each child In menuNode.ChildNodes
            rtId = ""
            caption = ""
            vis = "0"
            If chIndex < cutCount Then
                rtId = rtIds.GetValue(chIndex).ToString()
                caption = captions.GetValue(chIndex).ToString()
                vis = "1"
            End If
            With child
                .SetAttribute("Label", caption)
                .SetAttribute("rtId", rtId)
                .SetAttribute("Visible", vis)
            End With

            chIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Works like createShortCut but for Bar_3, with a third "|" segment holding a rule type for
    ''' each id, as in "r1,r2|Cap1,Cap2|t1,t2".
    ''' </summary>
    Friend Shared Sub createRuleCut(ByVal strLists As String)
        Dim menuNode As XmlElement = getNode("Bar_3")
        Dim child As XmlElement
        Dim ruleIds As Array = Nothing
        Dim ruleTypes As Array = Nothing
        Dim captions As Array = Nothing
        Dim cutCount As Integer = 0

        If Not [String].IsNullOrEmpty(strLists) AndAlso strLists.Length > 0 AndAlso strLists <> "|" Then
            Dim cutArrays As Array = Split(strLists, "|")
            ruleIds = Split(cutArrays.GetValue(0).ToString(), ",")
            captions = Split(cutArrays.GetValue(1).ToString(), ",")
            ' The third segment is read unconditionally, so non-empty input needs at least two "|"
            ' separators and a type for each shown id.
            ruleTypes = Split(cutArrays.GetValue(2).ToString(), ",")
            cutCount = ruleIds.Length
        End If
        menuNode.SetAttribute("Visible", cutCount)
        Dim chIndex As Integer = 0
        Dim ruleId As String = ""
        Dim caption As String = ""
        Dim vis As String = "0"
        Dim ruleType As String = ""

        For Each child In menuNode.ChildNodes
            ruleId = ""
            caption = ""
            ruleType = ""
            vis = "0"
            If chIndex < cutCount Then
                ruleId = ruleIds.GetValue(chIndex).ToString()
                caption = captions.GetValue(chIndex).ToString()
                vis = "1"
                ruleType = ruleTypes.GetValue(chIndex).ToString()
            End If
            With child
                .SetAttribute("Label", caption)
                .SetAttribute("ruleId", ruleId)
                .SetAttribute("ruleType", ruleType)
                .SetAttribute("Visible", vis)
            End With

            chIndex += 1
        Next
    End Sub


    ''' <summary>
    ''' Works like createShortCut but for Bar_4, storing each id in the grpId attribute.
    ''' </summary>
    Friend Shared Sub createGrpCut(ByVal strLists As String)
        Dim menuNode As XmlElement = getNode("Bar_4")

        Dim child As XmlElement
        Dim grpIds As Array = Nothing
        Dim captions As Array = Nothing
        Dim cutCount As Integer = 0

        If Not [String].IsNullOrEmpty(strLists) AndAlso strLists.Length > 0 AndAlso strLists <> "|" Then
            Dim cutArrays As Array = Split(strLists, "|")
            grpIds = Split(cutArrays.GetValue(0).ToString(), ",")
            captions = Split(cutArrays.GetValue(1).ToString(), ",")
            cutCount = grpIds.Length
        End If
        menuNode.SetAttribute("Visible", cutCount)
        Dim chIndex As Integer = 0
        Dim ruleId As String = ""
        Dim caption As String = ""
        Dim vis As String = "0"

        For Each child In menuNode.ChildNodes
            ruleId = ""
            caption = ""
            vis = "0"
            If chIndex < cutCount Then
                ruleId = grpIds.GetValue(chIndex).ToString()
                caption = captions.GetValue(chIndex).ToString()
                vis = "1"
            End If
            With child
                .SetAttribute("Label", caption)
                .SetAttribute("grpId", ruleId)
                .SetAttribute("Visible", vis)
            End With

            chIndex += 1
        Next
    End Sub
    ''' <summary>
    ''' True when createGrpCut last wrote a count above zero on Bar_4.
    ''' </summary>
    Friend Shared ReadOnly Property ShtGrpCutVisible() As Boolean
        Get
            Dim barNode As XmlElement = getNode("Bar_4")
            Return CInt(barNode.GetAttribute("Visible")) > 0
        End Get
    End Property

    ''' <summary>
    ''' Returns the element's own Label. If that is empty, it falls back to the resolved label of
    ''' Bar_4 itself.
    ''' </summary>
    Friend Shared ReadOnly Property ShtGrpLabel(ByVal Id As String) As String
        Get
            Dim oNode As XmlElement = getNode(Id)
            Dim lbl As String = oNode.GetAttribute("Label")
            If lbl.Length = 0 Then
                lbl = Label("Bar_4")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Id prefixes and onAction handler names used to build element ids and generated buttons.
    ''' </summary>
    Private Const casePrefix As String = "Case_"
    Private Const tmpPrefix As String = "Tmp_"
    Private Const topPrefix As String = "TopMenu_"
    Private Const menuPrefix As String = "Menu_"
    Private Const buttonClick As String = "Button_Click"
    Private Const newCase As String = "newCase_Click"
    Private Const openTmp As String = "openTmp_Click"

    ''' <summary>
    ''' Rebuilds a top menu's recent list. It first deletes generated buttons, keeping the first
    ''' nodeCount fixed children, then appends one button per id with id = prefix + rtId.
    ''' </summary>
    Private Shared Sub createRecent(ByVal menuId As CESEnum_TopMenu, ByVal prefix As String, ByVal strLists As String, ByVal onAction As String)
        Dim menuNode As XmlElement = getNode(topPrefix & menuId)
        ' The Reports menu keeps three fixed children and the other menus keep two. Removal always
        ' takes the last child, so the fixed ones must come first.
        Dim nodeCount As Integer = 2
        If menuId = CESEnum_TopMenu.Reports Then
            nodeCount = 3
        End If
        ' Removed buttons are also dropped from the cache, so getNode cannot return detached
        ' elements.
        While menuNode.ChildNodes.Count > nodeCount
            Dim child As XmlElement = menuNode.ChildNodes.Item(menuNode.ChildNodes.Count - 1)
            If m_hMenu.ContainsKey(child.GetAttribute("id")) Then
                m_hMenu.Remove(child.GetAttribute("id"))
            End If
            menuNode.RemoveChild(child)
        End While
        ' Trimming runs before this check, so an empty string or a lone "|" simply clears the
        ' list.
        If [String].IsNullOrEmpty(strLists) OrElse
                strLists.Length = 0 Then Exit Sub
        If strLists = "|" Then Exit Sub
        Dim cutArrays As Array = Split(strLists, "|")
        Dim rtIds As Array = Split(cutArrays.GetValue(0).ToString(), ",")
        Dim captions As Array = Split(cutArrays.GetValue(1).ToString(), ",")
        ' With more than one "|", only the first one separates ids from captions, so captions may
        ' contain "|". For example, "a,b|X|1,Y" gives ids a and b and captions "X|1" and "Y".
        If cutArrays.Length > 2 Then
            Dim ifirst As Integer = strLists.IndexOf("|")
            rtIds = Split(strLists.Substring(0, ifirst), ",")
            captions = Split(strLists.Substring(ifirst + 1), ",")
        End If

        Dim i As Integer = 0
        For Each rtId As String In rtIds
            Dim child As XmlElement = m_oXml.CreateElement("button")
            menuNode.AppendChild(child)
            Dim id As String = prefix + rtId
            With child
                .SetAttribute("id", id)
                ' Each caption is matched to an id by position, so there must be at least as many
                ' captions as ids. "&" is stored as "-".
                .SetAttribute("Label", captions(i).Replace("&", "-"))
                .SetAttribute("rtId", rtId)
                .SetAttribute("Visible", "1")
                .SetAttribute("onAction", onAction)
                ' Only the first generated button starts a group, which separates the list from
                ' the fixed children.
                If i = 0 Then
                    .SetAttribute("beginGroup", "1")
                End If
            End With
            i += 1
            ' Replaces any cached entry for the same id, so a repeated rtId in the input does not
            ' make Add throw.
            If m_hMenu.ContainsKey(id) Then
                m_hMenu.Remove(id)
            End If
            m_hMenu.Add(id, child)

        Next
    End Sub


    ''' <summary>
    ''' Get returns CustomLabel when it is present and non-empty. Otherwise it loads the resource
    ''' string named "R" plus the Label attribute. For example, Label "12" loads "R12".
    ''' </summary>
    Friend Shared Property Label(ByVal Id As String) As String
        Get
            Dim sLabel As String = ""
            Dim oNode As XmlElement = getNode(Id)
            If oNode.Attributes.GetNamedItem("CustomLabel") IsNot Nothing Then
                sLabel = oNode.GetAttribute("CustomLabel")
            End If
            If sLabel.Length = 0 Then
                sLabel = ResourceExternal.LoadResString("R" + oNode.GetAttribute("Label"))
            End If
            Return sLabel
        End Get
        Set(ByVal value As String)
            ' Set stores CustomLabel. Setting it to "" makes the getter fall back to the resource
            ' string again.
            Dim oNode As XmlElement = getNode(Id)
            oNode.SetAttribute("CustomLabel", value)
        End Set
    End Property
    ''' <summary>
    ''' Resolves LabelRibbonX through the same "R" resource naming and always appends a CR LF line
    ''' break.
    ''' </summary>
    Friend Shared ReadOnly Property LabelRibbonX(ByVal Id As String) As String
        Get
            Dim sLabel As String = ""
            Dim oNode As XmlElement = getNode(Id)
            sLabel = ResourceExternal.LoadResString("R" + oNode.GetAttribute("LabelRibbonX"))
            sLabel = sLabel + vbCrLf
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Menu items are addressed as "Menu_" followed by the enum value, and this overload forwards
    ''' to the string-keyed Label.
    ''' </summary>
    Friend Shared Property Label(ByVal Id As CESEnum_MenuPara) As String
        Get
            Dim mId As String = menuPrefix & Id
            Return Label(mId)
        End Get
        Set(ByVal value As String)
            Dim mId As String = menuPrefix & Id
            Label(mId) = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the string-keyed Visible, using the "TopMenu_" prefix.
    ''' </summary>
    Friend Shared Property Visible(ByVal Id As CESEnum_TopMenu) As Boolean
        Get
            Dim mId As String = topPrefix & Id
            Return Visible(mId)
        End Get
        Set(ByVal value As Boolean)
            Dim mId As String = topPrefix & Id
            Visible(mId) = value
        End Set
    End Property

    Friend Shared Property Visible(ByVal Id As CESEnum_MenuPara) As Boolean
        Get
            Dim mId As String = menuPrefix & Id
            Return Visible(mId)
        End Get
        Set(ByVal value As Boolean)
            Dim mId As String = menuPrefix & Id
            Visible(mId) = value
        End Set
    End Property

    ''' <summary>
    ''' Visible is stored as the text "1" or "0". CBool accepts these numeric strings.
    ''' </summary>
    Friend Shared Property Visible(ByVal Id As String) As Boolean
        Get
            Dim oNode As XmlElement = getNode(Id)
            Return CBool(oNode.GetAttribute("Visible"))
        End Get
        Set(ByVal value As Boolean)
            Dim oNode As XmlElement = getNode(Id)
            ' An unknown id shows a message box instead of throwing, and nothing is changed.
            If oNode Is Nothing Then
                MsgBox(Id & " not exists")
            Else
                oNode.SetAttribute("Visible", IIf(value, 1, 0))
            End If
        End Set
    End Property


    ''' <summary>
    ''' True when Bar_2 holds a shortcut count above zero, as written by createShortCut.
    ''' </summary>
    Friend Shared ReadOnly Property ShtVisible() As Boolean
        Get
            Dim barNode As XmlElement = getNode("Bar_2")
            Return CInt(barNode.GetAttribute("Visible")) > 0
        End Get
    End Property
    Friend Shared ReadOnly Property ShtRuleCutVisible() As Boolean
        Get
            Dim barNode As XmlElement = getNode("Bar_3")
            Return CInt(barNode.GetAttribute("Visible")) > 0
        End Get
    End Property

    ''' <summary>
    ''' Same fallback as ShtGrpLabel, but using the label of Bar_2.
    ''' </summary>
    Friend Shared ReadOnly Property ShtLabel(ByVal Id As String) As String
        Get
            Dim oNode As XmlElement = getNode(Id)
            Dim lbl As String = oNode.GetAttribute("Label")
            If lbl.Length = 0 Then
                lbl = Label("Bar_2")
            End If
            Return lbl
        End Get
    End Property


    ''' <summary>
    ''' Same fallback, but using the label of Bar_3.
    ''' </summary>
    Friend Shared ReadOnly Property ShtRuleLabel(ByVal Id As String) As String
        Get
            Dim oNode As XmlElement = getNode(Id)
            Dim lbl As String = oNode.GetAttribute("Label")
            If lbl.Length = 0 Then
                lbl = Label("Bar_3")
            End If

            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Returns "" for hidden elements, so callers get an rtId only for visible entries.
    ''' </summary>
    Friend Shared ReadOnly Property rtId(ByVal Id As String) As String
        Get
            Dim oNode As XmlElement = getNode(Id)
            If Not CBool(oNode.GetAttribute("Visible")) Then
                Return ""
            Else
                Return oNode.GetAttribute("rtId")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Maps a menu item to a fixed integer face id. Several items share the same value, and
    ''' unlisted items return 0.
    ''' </summary>
    Friend Shared Function faceId(ByVal Id As CESEnum_MenuPara) As Integer
        Dim iId As Integer = 0
        Select Case Id
            Case CESEnum_MenuPara.Help
                iId = 3998
            Case CESEnum_MenuPara.TmpNew
                iId = 18
            Case CESEnum_MenuPara.TmpOpen
                iId = 23
            Case CESEnum_MenuPara.FillSelect
                iId = 23
            Case CESEnum_MenuPara.MyWork
                iId = 1992
            Case CESEnum_MenuPara.TmpProp
                iId = 917
            Case CESEnum_MenuPara.TmpAuth
                iId = 2131
            Case CESEnum_MenuPara.FldSingle
                iId = 586
            Case CESEnum_MenuPara.FldMulti
                iId = 501
            Case CESEnum_MenuPara.Table
                iId = 523
            Case CESEnum_MenuPara.Rule
                iId = 215
            Case CESEnum_MenuPara.OperationGroup
                iId = 215
            Case CESEnum_MenuPara.Workflow
                iId = 1048
            Case CESEnum_MenuPara.PrtProp
                iId = 4
            Case CESEnum_MenuPara.CaseSave
                iId = 3
            Case CESEnum_MenuPara.ApplyRule
                iId = 215
            Case CESEnum_MenuPara.FillInsRow
                iId = 296
            Case CESEnum_MenuPara.FillDelRow
                iId = 293
            Case CESEnum_MenuPara.FillInsColumn
                iId = 297
            Case CESEnum_MenuPara.FillDelColumn
                iId = 294
            Case CESEnum_MenuPara.FillLink
                iId = 1576
            Case CESEnum_MenuPara.FillPicture
                iId = 2619
            Case CESEnum_MenuPara.FillDate
                iId = 1106
            Case CESEnum_MenuPara.FillPopup
                iId = 1553
            Case CESEnum_MenuPara.FillPrevPage
                iId = 1017
            Case CESEnum_MenuPara.FillNextPage
                iId = 1018
            Case CESEnum_MenuPara.FillTempSave
                iId = 271
            Case CESEnum_MenuPara.FillUntreadWI
                iId = 326
            Case CESEnum_MenuPara.FillPrint
                iId = 4
            Case CESEnum_MenuPara.FillMerge
                iId = 798
            Case CESEnum_MenuPara.FillUnMerge
                iId = 800
            Case CESEnum_MenuPara.FillRelatedDocs
                iId = 1048
            Case CESEnum_MenuPara.GatherFingerprint
                iId = 2619
            Case Else
                iId = 0
        End Select
        Return iId
    End Function

    ''' <summary>
    ''' Records the workbook flags in one call and derives NotCaseBook from the book type.
    ''' PasteKeepFormula resets to False unless it is passed.
    ''' </summary>
    Friend Shared Sub SetBookProp(ByVal bk As CESEnum_BookType, ByVal paste As Boolean, ByVal pasteVOnly As Boolean, ByVal tmpPropLockFormula As Boolean, Optional ByVal bPasteKeepFormula As Boolean = False)
        m_oBookState.Bk = bk
        m_oBookState.Paste = paste
        m_oBookState.PasteVOnly = pasteVOnly
        m_oBookState.TmpPropLockFormula = tmpPropLockFormula
        m_oBookState.NotCaseBook = (bk <> CESEnum_BookType.BkCase)
        m_oBookState.PasteKeepFormula = bPasteKeepFormula

        ' A template book forces the tab visible. Other types leave TabVisible unchanged, so it is
        ' never turned off here.
        If bk = CESEnum_BookType.BkTmp Then
            TabVisible = True
        End If
    End Sub
    Friend Shared Sub SetTabVisible(ByVal bk As CESEnum_BookType)
        If bk = CESEnum_BookType.BkTmp Then
            TabVisible = True
        End If
    End Sub

    ''' <summary>
    ''' Printing is always enabled for non-case books. For case books it follows the visibility of
    ''' the FillPrint menu item.
    ''' </summary>
    Friend Shared ReadOnly Property PrintEnabled() As Boolean
        Get
            Return m_oBookState.NotCaseBook OrElse Visible(CESEnum_MenuPara.FillPrint)
        End Get
    End Property
    Friend Shared ReadOnly Property TmpPropLockFormula() As Boolean
        Get
            Return m_oBookState.TmpPropLockFormula
        End Get
    End Property
    ''' <summary>
    ''' True only for a case book with the Security flag set. For any non-case book it reads False,
    ''' whatever value was set.
    ''' </summary>
    Friend Shared Property Security() As Boolean
        Get
            Return CBool(If(m_oBookState.NotCaseBook OrElse
                Not m_oBookState.Security, 0, 1))
        End Get
        Set(ByVal value As Boolean)
            m_oBookState.Security = value
        End Set
    End Property

    Friend Shared Property TabVisible() As Boolean
        Get
            Return m_oBookState.TabVisible
        End Get
        Set(ByVal isVisible As Boolean)
            m_oBookState.TabVisible = isVisible
        End Set
    End Property
    Friend Shared Property PasteVisible() As Boolean
        Get
            Return m_oBookState.Paste
        End Get
        Set(ByVal isVisible As Boolean)
            m_oBookState.Paste = isVisible
        End Set
    End Property
    Friend Shared Property PasteVOnly() As Boolean
        Get
            Return m_oBookState.PasteVOnly
        End Get
        Set(ByVal isVisible As Boolean)
            m_oBookState.PasteVOnly = isVisible
        End Set
    End Property

    Friend Shared Property PasteKeepFormula() As Boolean
        Get
            Return m_oBookState.PasteKeepFormula
        End Get
        Set(ByVal isVisible As Boolean)
            m_oBookState.PasteKeepFormula = isVisible
        End Set
    End Property
    ''' <summary>
    ''' 返回或设置Excel书簿类型
    ''' </summary>
    Friend Shared Property BookType() As CESEnum_BookType
        Get
            Return m_oBookState.Bk
        End Get
        Set(ByVal value As CESEnum_BookType)
            m_oBookState.Bk = value
            ' Keeps NotCaseBook consistent with the new book type.
            NotCaseBook = (value <> CESEnum_BookType.BkCase)
        End Set
    End Property

    ''' <summary>
    ''' Writing this directly does not change Bk, so it can disagree with BookType until BookType or
    ''' SetBookProp is called again.
    ''' </summary>
    Friend Shared Property NotCaseBook() As Boolean
        Get
            Return m_oBookState.NotCaseBook
        End Get
        Set(ByVal value As Boolean)
            m_oBookState.NotCaseBook = value
        End Set
    End Property
End Class
