''' <summary>
''' Wraps the repository classes in one module so the UI can load departments, roles, users, tables,
''' rule sets, templates, menus, business objects and security settings with one call each. Nearly
''' every function has the same shape: create a new repository, connect it with
''' SharedState.ConnState (or a local connection on the Local / IsLoadFromLocal paths), run one
''' query, and turn failure into an exception that carries the repository's ErrDescription. Failure
''' is detected in one of three ways, depending on the method: a Nothing result, a non-zero
''' ErrNumber, or a non-empty ErrDescription. The ErrNumber-checked methods can therefore hand
''' Nothing back to the caller. SharedState.CurrentUser and SharedState.AclRule are read directly by
''' the designer-list, user and ACL functions, so they must be filled first. ParseDataFilterConds
''' and its two ReadAttribute helpers turn stored filter XML into a CESType_DataFilterCond without
''' touching a repository.
''' </summary>
Friend Module DataGateway
    Public Sub AppendUiLog(ByVal logLine As String)
        ' The path is built by plain concatenation onto BaseDirectory, which normally ends with a
        ' directory separator, so the log file sits beside the application's binaries.
        Dim path As String = System.AppDomain.CurrentDomain.BaseDirectory + "uilog.txt"
        ' AppendAllText creates the file if it is missing and opens and closes it on every call,
        ' so each line is on disk as soon as the call returns. CrLf is appended, so each call adds
        ' exactly one line when logLine has no line breaks of its own.
        System.IO.File.AppendAllText(path, logLine + ControlChars.CrLf)
    End Sub

    '获取部门id, 名称, 是否外部人员
    Public Function GetDeptId(ByVal deptPath As String, Optional ByRef deptName As String = "", Optional ByRef isOuter As Boolean = False) As Integer
        ' Resolves a department path to its Id and also fills deptName and isOuter. Those two are
        ' Optional ByRef, so callers that need only the Id can leave them out.
        Dim deptRepo As New ESDeptRepo()
        deptRepo.Connect(SharedState.ConnState, "", "")
        Dim aintDeptId As Integer
        Dim rdoDept As ESDept = deptRepo.GetOne(deptPath, False)
        ' On a failed lookup, the ByRef outputs are reset to "" and False before the exception is
        ' thrown. A caller's variables therefore do not keep values from an earlier call, even
        ' though no Id comes back.
        If rdoDept Is Nothing Then
            aintDeptId = 0
            deptName = ""
            isOuter = False
            Throw New Exception(deptRepo.ErrDescription)
        Else
            aintDeptId = rdoDept.Id
            deptName = rdoDept.Name
            isOuter = rdoDept.IsOuter
            Return aintDeptId
        End If
    End Function

    '获取部门名称, by id
    Public Function GetDeptName(ByVal id As Integer) As String
        ' Same lookup as GetDeptId, but keyed by an integer id, which selects the Integer overload
        ' of GetOne. A missing department raises an exception with the repository's error text
        ' instead of returning an empty name.
        Dim deptRepo As New ESDeptRepo()
        deptRepo.Connect(SharedState.ConnState, "", "")
        Dim rdoDept As ESDept = deptRepo.GetOne(id, False)
        If rdoDept Is Nothing Then
            Throw New Exception(deptRepo.ErrDescription)
        Else
            Return rdoDept.Name
        End If
    End Function
    ''' <summary>
    ''' Passes parentId first and path second to GetList, the reverse of this signature's order. The
    ''' defaults "" and -1 are forwarded as literal values.
    ''' </summary>
    Public Function GetDeptList(Optional ByVal path As String = "", Optional ByVal parentId As Integer = -1) As ESDepts
        Dim deptRepo As New ESDeptRepo()
        deptRepo.Connect(SharedState.ConnState, "", "")
        Dim res As ESDepts
        res = deptRepo.GetList(parentId, path)
        If res Is Nothing Then
            Throw New Exception(deptRepo.ErrDescription)
        Else
            Return res
        End If
    End Function

    '获取部门
    Public Function GetDeptListByFilter(ByVal path As String) As ESDepts
        ' Uses the single-string overload of GetList, so only the path text reaches the
        ' repository. A Nothing result becomes an exception.
        Dim deptRepo As New ESDeptRepo()
        deptRepo.Connect(SharedState.ConnState, "", "")
        Dim res As ESDepts
        res = deptRepo.GetList(path)
        If res Is Nothing Then
            Throw New Exception(deptRepo.ErrDescription)
        Else
            Return res
        End If
    End Function

    '获取角色
    Public Function GetRoles(Optional ByVal option1 As Boolean = False, Optional ByVal cond As String = "", Optional ByVal option2 As Boolean = False) As ESRoles
        ' option1, cond and option2 are forwarded unchanged, with a fixed True as the fourth
        ' argument that callers cannot change from here.
        Dim roleRepo As New ESRoleRepo()
        roleRepo.Connect(SharedState.ConnState, "", "")
        Dim roles As ESRoles = roleRepo.GetList(option1, cond, option2, True)
        If roles IsNot Nothing Then
            Return roles
        Else
            Throw New Exception(roleRepo.ErrDescription)
        End If
    End Function

    '获取角色, By path
    Public Function GetRoles(ByVal path As String) As ESRoles
        ' This overload is chosen by a single String argument. A call with no arguments binds to
        ' the all-optional overload above instead.
        Dim roleRepo As New ESRoleRepo()
        roleRepo.Connect(SharedState.ConnState, "", "")
        Dim res As ESRoles
        res = roleRepo.GetList(path)
        If res Is Nothing Then
            Throw New Exception(roleRepo.ErrDescription)
        Else
            Return res
        End If
    End Function
    '获取角色, by id
    Public Function GetRole(ByVal id As Integer) As ESRole
        ' Unlike IsRoleBuiltIn, a role that cannot be loaded is an error here and raises an
        ' exception.
        Dim roleRepo As New ESRoleRepo()
        roleRepo.Connect(SharedState.ConnState, "", "")
        Dim rdoRole As ESRole = roleRepo.GetOne(id, False)
        If rdoRole Is Nothing Then
            Throw New Exception(roleRepo.ErrDescription)
        Else
            Return rdoRole
        End If
    End Function
    '是否系统角色
    Public Function IsRoleBuiltIn(ByVal id As Integer) As Boolean
        ' A role that cannot be loaded is reported as not built-in instead of raising. A lookup
        ' failure and a genuine non-system role therefore both give False.
        Dim roleRepo As New ESRoleRepo()
        roleRepo.Connect(SharedState.ConnState, "", "")
        Dim rdoRole As ESRole = roleRepo.GetOne(id, False)
        If rdoRole Is Nothing Then
            Return False
        Else
            Return rdoRole.BuiltIn
        End If
    End Function

    '获取角色组
    Public Function GetRoleGroups() As ESRoleGroups
        ' The collection returned by GetList replaces the empty one created above. The caller gets
        ' either the repository's collection or an exception.
        Dim groupRepo As New ESRoleGroupRepo()
        groupRepo.Connect(SharedState.ConnState, "", "")
        Dim groups As New ESRoleGroups()
        groups = groupRepo.GetList()
        If groups Is Nothing Then
            Throw New Exception(groupRepo.ErrDescription)
        Else
            Return groups
        End If
    End Function

    '获取角色类别/角色组
    Public Function GetRoleClasses() As ESRoleClasses
        Dim classRepo As New ESRoleClassRepo()
        classRepo.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESRoleClasses()
        classes = classRepo.GetList()
        If classes Is Nothing Then
            Throw New Exception(classRepo.ErrDescription)
        Else
            Return classes
        End If
    End Function

    '获取用户,活动的设计者
    Public Function GetDesignerUsers() As ESUsers
        ' Designers are listed relative to the Id, DeptId and OrgId of SharedState.CurrentUser, so
        ' that object must be loaded before this call.
        Dim userRepo As New ESUserRepo()
        userRepo.Connect(SharedState.ConnState, "", "")
        Dim users As New ESUsers()
        users = userRepo.GetAllDesigner(SharedState.CurrentUser.Id, SharedState.CurrentUser.DeptId, SharedState.CurrentUser.OrgId)
        If users Is Nothing Then
            Throw New Exception(userRepo.ErrDescription)
        Else
            Return users
        End If
    End Function

    '获取用户,by condition
    Public Function GetUserList(Optional ByVal cond As String = "", Optional ByVal deptId As Integer = 0, Optional ByVal roleId As Integer = -1, Optional ByVal path As String = "", Optional ByVal stdRoleIsBuiltIn As Boolean = False, Optional ByVal me_ As String = "", Optional ByVal rteIsOuter As Boolean = False, Optional ByVal order As Integer = 0, Optional ByVal bUseNewMethod As Boolean = True) As ESUsers
        ' Every filter argument is forwarded in signature order, with a fixed False inserted
        ' before bUseNewMethod. Defaults such as deptId 0 and roleId -1 are sent through as those
        ' literal values.
        Dim userRepo As New ESUserRepo()
        userRepo.Connect(SharedState.ConnState, "", "")
        Dim users As New ESUsers()
        users = userRepo.GetList(cond, deptId, roleId, path, stdRoleIsBuiltIn, me_, rteIsOuter, order, False, bUseNewMethod)
        If users Is Nothing Then
            Throw New Exception(userRepo.ErrDescription)
        Else
            Return users
        End If
    End Function

    '获取业务范围
    Public Function GetDataDomains() As ESDataDomains
        ' GetAll is called with an empty string argument. Any non-Nothing result, including an
        ' empty collection, is returned as it is.
        Dim domainRepo As New ESDataDomainRepo()
        domainRepo.Connect(SharedState.ConnState, "", "")
        Dim dds As New ESDataDomains()
        dds = domainRepo.GetAll("")
        If dds Is Nothing Then
            Throw New Exception(domainRepo.ErrDescription)
        Else
            Return dds
        End If
    End Function

    '获取字段
    Public Function GetDbFields(ByVal tableId As Integer) As ESDBFields
        ' GetAllSimple is keyed only by tableId. Its result replaces the placeholder collection,
        ' and Nothing becomes an exception.
        Dim fieldRepo As New ESDBFieldRepo()
        fieldRepo.Connect(SharedState.ConnState, "", "")
        Dim res As New ESDBFields()
        res = fieldRepo.GetAllSimple(tableId)
        If res Is Nothing Then
            Throw New Exception(fieldRepo.ErrDescription)
        Else
            Return res
        End If
    End Function

    '获取数据表/视图
    Public Function GetDbTablesForDesigner(ByVal userId As Integer, Optional ByVal isQry As Boolean = False, Optional ByVal isRewrite As Boolean = False, Optional ByVal isMap As Boolean = False) As ESDBTables
        ' At least one mode flag must be set. With all three False, the function throws before any
        ' connection is opened.
        If isQry = False And isRewrite = False And isMap = False Then
            Throw New Exception("Error from SimpleQry.GetTablesForDesigner: One of qry/rewrite/map must be true.")
        End If

        ' When PubFunc.ItemExists reports the current user's id as an item of the comma-separated
        ' AclRule.DesignAllUserIds, the caller's userId is discarded. For instance, if it reports
        ' Id 7 as present in "3,7,12", a passed userId of 42 becomes 0.
        If PubFunc.ItemExists(CStr(SharedState.CurrentUser.Id), SharedState.AclRule.DesignAllUserIds, ",") Then
            userId = 0 '显示全部表
        End If

        Dim daoTable As New ESDBTableRepo()
        daoTable.Connect(SharedState.ConnState, "", "")
        Dim tables As New ESDBTables()
        ' The flags are checked in priority order (qry, then rewrite, then map), so exactly one
        ' query runs. isRewrite True together with isMap True loads the write list and ignores
        ' isMap.
        If isQry Then
            tables = daoTable.GetAllForDesigner_Qry(userId, True)
        Else
            If isRewrite Then
                tables = daoTable.GetAllForDesigner_Write(userId, True)
            ElseIf isMap Then
                tables = daoTable.GetAllForDesigner_Map(userId, True)
            End If
        End If
        If tables Is Nothing Then
            Throw New Exception(daoTable.ErrDescription)
        Else
            Return tables
        End If
    End Function

    '获取数据表/视图
    Public Function DataTableExists(ByVal filter As String) As Boolean
        ' No error check is made: the Boolean from CheckDtExist is returned directly, so
        ' repository errors are not turned into exceptions here.
        Dim tableRepo As New ESDBTableRepo()
        tableRepo.Connect(SharedState.ConnState, "", "")
        Return tableRepo.CheckDtExist(filter)
    End Function
    Public Function GetDbTables(ByVal filter As CESType_FilterTable, Optional ByVal bAddAllColumns As Boolean = True, Optional ByVal bEvenHiddenTable As Boolean = False) As ESDBTables
        ' bAddAllColumns (default True) and bEvenHiddenTable (default False) are forwarded
        ' unchanged alongside the filter.
        Dim tableRepo As New ESDBTableRepo()
        tableRepo.Connect(SharedState.ConnState, "", "")
        Dim tables As New ESDBTables()
        tables = tableRepo.GetAll(filter, bAddAllColumns, bEvenHiddenTable)
        If tables Is Nothing Then
            Throw New Exception(tableRepo.ErrDescription)
        Else
            Return tables
        End If
    End Function

    Public Function CanUseOpenQuery(ByVal tables As ESDBTables) As Boolean
        ' Returns the repository's verdict for the given tables directly, without looking at
        ' ErrDescription.
        Dim tableRepo As New ESDBTableRepo()
        tableRepo.Connect(SharedState.ConnState, "", "")
        Return tableRepo.CheckCanUseOpenquery(tables)

    End Function

    Public Function GetDbTablesFromXml(ByVal path As String) As ESDBTables
        ' The path is passed to GetAllFromXml with "" and False as its remaining arguments. A
        ' Nothing result becomes an exception.
        Dim tableRepo As New ESDBTableRepo()
        tableRepo.Connect(SharedState.ConnState, "", "")
        Dim res As New ESDBTables()
        res = tableRepo.GetAllFromXml(path, "", False)
        If res Is Nothing Then
            Throw New Exception(tableRepo.ErrDescription)
        Else
            Return res
        End If
    End Function

    Public Function GetStdDropdowns(Optional ByVal classId As Integer = 0, Optional ByVal designerId As Integer = 0) As ESStdDropdowns
        ' The dropdown, form-control, list, tree and barcode lookups all build a
        ' CESType_FilterDropdown from classId and designerId, with 0 as the default for both. Here
        ' GetAll receives False as its second argument.
        Dim dao As New ESStdDropdownRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim dropdowns As New ESStdDropdowns()
        Dim filter As New CESType_FilterDropdown
        filter.ClassId = classId
        filter.DesignerId = designerId
        dropdowns = dao.GetAll(filter, False)
        If dropdowns Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return dropdowns
        End If
    End Function

    Public Function GetStdFormControls(Optional ByVal classId As Integer = 0, Optional ByVal designerId As Integer = 0) As ESStdFormControls
        ' Reuses the dropdown filter type for form controls, with the same classId/designerId
        ' mapping and the same False flag as GetStdDropdowns.
        Dim dao As New ESStdFormControlRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As New ESStdFormControls()
        Dim filter As New CESType_FilterDropdown
        filter.ClassId = classId
        filter.DesignerId = designerId
        ret = dao.GetAll(filter, False)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    Public Function GetStdLists(Optional ByVal classId As Integer = 0, Optional ByVal designerId As Integer = 0) As ESStdLists
        ' Same as GetStdDropdowns, except that GetAll receives an extra True third argument.
        Dim dao As New ESStdListRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim lists As New ESStdLists()
        Dim filter As New CESType_FilterDropdown
        filter.ClassId = classId
        filter.DesignerId = designerId
        lists = dao.GetAll(filter, False, True)
        If lists Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return lists
        End If
    End Function

    Public Function GetWebApis(Optional ByVal classId As Integer = 0, Optional ByVal designerId As String = "0") As ESWebApis
        ' designerId is a String with default "0", unlike the Integer designer ids of the other
        ' standard lookups. It is assigned to the web-API filter as given.
        Dim dao As New ESWebApiRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As New ESWebApis()
        Dim filter As New CESType_FilterWebApi
        filter.ClassId = classId
        filter.DesignerId = designerId
        ret = dao.GetAll(filter, False)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    Public Function ParseDataFilterConds(ByVal filterCondText As String) As CESType_DataFilterCond
        ' Expects a root element whose child elements each describe one condition. The result
        ' holds one CESType_DataFilterCondItem per child, in document order.
        Dim studFilterCond As New CESType_DataFilterCond

        Dim dataFilterCondItem As CESType_DataFilterCondItem
        Dim condNode As System.Xml.XmlElement
        Dim rootNode As System.Xml.XmlElement

        ' Empty text returns a fresh object with no items, since LoadXml would throw on empty
        ' input. Nothing also takes this branch, because VB compares Nothing equal to "".
        If filterCondText = "" Then
            ParseDataFilterConds = studFilterCond
            Exit Function
        End If

        Dim doc As System.Xml.XmlDocument
        doc = New System.Xml.XmlDocument()
        ' LoadXml throws XmlException on malformed text. Nothing here catches it, so it reaches
        ' the caller.
        doc.LoadXml(filterCondText)
        rootNode = doc.DocumentElement

        ' Every child of the root must be an element. The loop variable is typed XmlElement, so a
        ' comment or text node between conditions would fail the cast at run time.
        For Each condNode In rootNode.ChildNodes
            dataFilterCondItem = New CESType_DataFilterCondItem
            ' Attribute names do not match field names one to one: op1 feeds op, v1 feeds v, and
            ' v2 feeds v1. The string defaults select the String overload of ReadAttribute.
            dataFilterCondItem.op = ReadAttribute(condNode, "op1", "=")
            dataFilterCondItem.TName = ReadAttribute(condNode, "rtTName", "")
            dataFilterCondItem.FName = ReadAttribute(condNode, "rtfName", "")
            dataFilterCondItem.v = ReadAttribute(condNode, "v1", "")
            dataFilterCondItem.v1 = ReadAttribute(condNode, "v2", "")
            ' The literal defaults 0 and 2 select the Integer overload, so non-numeric text falls
            ' back as well. For example, itemData="x" gives 0 and a missing dataType gives 2; both
            ' values are then cast to their enum without a range check.
            dataFilterCondItem.DateValueType = CType(ReadAttribute(condNode, "itemData", 0), CesEnum_FilterDateType)
            dataFilterCondItem.BaseType = CType(ReadAttribute(condNode, "dataType", 2), CESEnum_BaseType)
            dataFilterCondItem.LeftBracket = ReadAttribute(condNode, "leftBracket", "")
            dataFilterCondItem.RightBracket = ReadAttribute(condNode, "rightBracket", "")
            dataFilterCondItem.Logic = ReadAttribute(condNode, "logic", "")

            studFilterCond.CondList.Add(dataFilterCondItem)
        Next
        ParseDataFilterConds = studFilterCond
    End Function
    '获取筛选条件中xmlelement的值
    Public Function ReadAttribute(ByVal cond As System.Xml.XmlElement, ByVal attrName As String, ByVal attrDefaultV As String) As String
        ' Starts from the default and replaces it only when the attribute node exists. An
        ' attribute present with an empty value therefore returns "", not the default.
        ReadAttribute = attrDefaultV
        If cond.Attributes.GetNamedItem(attrName) Is Nothing = False Then
            ReadAttribute = cond.GetAttribute(attrName)
        End If
    End Function
    '获取筛选条件中xmlelement的值, 整数
    Public Function ReadAttribute(ByVal cond As System.Xml.XmlElement, ByVal attrName As String, ByVal attrDefaultV As Integer) As Integer
        Dim ir As Integer
        Dim attrvalue As String = attrDefaultV.ToString()
        ' A missing attribute and unparsable text both end at the default. With attrDefaultV 2, a
        ' missing attribute round-trips "2" back to 2, and "12a" fails TryParse and also returns
        ' 2. " 5 " parses to 5, because Integer.TryParse allows surrounding spaces by default.
        If cond.Attributes.GetNamedItem(attrName) Is Nothing = False Then
            attrvalue = cond.GetAttribute(attrName)
        End If
        If Integer.TryParse(attrvalue, ir) Then
            Return ir
        Else
            Return attrDefaultV
        End If
    End Function

    Public Function GetStdTrees(Optional ByVal classId As Integer = 0, Optional ByVal designerId As Integer = 0, Optional ByVal NotMultiFlds As Boolean = False, Optional ByVal bCheckUserAuthority As Boolean = False) As ESStdTrees
        ' NotMultiFlds is set on the filter only for trees. bCheckUserAuthority goes to GetAll as
        ' its second argument, where the other standard lookups pass a fixed False.
        Dim dao As New ESStdTreeRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim trees As New ESStdTrees()
        Dim filter As New CESType_FilterDropdown
        filter.ClassId = classId
        filter.DesignerId = designerId
        filter.NotMultiFlds = NotMultiFlds
        trees = dao.GetAll(filter, bCheckUserAuthority, True)
        If trees Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return trees
        End If
    End Function

    Public Function GetStdTree(ByVal id As Integer) As ESStdTree
        ' The Integer id selects the repository's Integer GetOne overload, and a Nothing result
        ' becomes an exception.
        Dim dao As New ESStdTreeRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As ESStdTree = dao.GetOne(id)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    '根据结构数id获取结构树
    Public Function GetStdTree(ByVal TreeIds As String) As ESStdTree
        ' Same as the Integer GetStdTree, but the String argument routes to the repository's
        ' String GetOne overload.
        Dim dao As New ESStdTreeRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As ESStdTree = dao.GetOne(TreeIds)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    Public Function GetFillStds(Optional ByVal stdType As CESEnum_StdType = 0, Optional ByVal stdTypeIsExcludeFilter As Boolean = False, Optional ByVal designerId As Integer = 0, Optional ByVal stdTypes As String = "", Optional ByVal Name As String = "") As ESFillStds
        ' A stdType of 0 leaves both stdType and StdTypeIsExcludeFilter at the filter's initial
        ' values, so stdTypeIsExcludeFilter counts only with a non-zero type. For example, (0,
        ' True) sends no exclusion flag, while a non-zero type with True sets both fields.
        ' DesignerId, StdTypes and Name are copied in every case.
        Dim dao As New ESFillStdRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As New ESFillStds()
        Dim filter As New CESType_FilterDropdown
        With filter
            If stdType <> 0 Then
                .stdType = stdType
                .StdTypeIsExcludeFilter = stdTypeIsExcludeFilter
            End If
            .DesignerId = designerId
            .StdTypes = stdTypes
            .Name = Name
        End With
        ret = dao.GetAll(filter)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    '获取二维码/条码的分类、标准, 用于ui修改
    Public Function Get2dBarCodes(Optional ByVal classId As Integer = 0, Optional ByVal designerId As Integer = 0) As ESStd2dBarCodes
        ' Same filter pattern as GetStdDropdowns, but GetAll receives only the filter.
        Dim dao As New ESStd2dBarCodeRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim ret As New ESStd2dBarCodes()
        Dim filter As New CESType_FilterDropdown
        filter.ClassId = classId
        filter.DesignerId = designerId
        ret = dao.GetAll(filter)
        If ret Is Nothing Then
            Throw New Exception(dao.ErrDescription)
        Else
            Return ret
        End If
    End Function

    ' 获取查询规则列表
    Public Function GetRuleQrys(ByVal ruleIds As String, Optional ByVal bContainDisabled As Boolean = False) As cRuleQrys
        ' Builds a rule filter from ruleIds and the disabled-rule flag. Unlike the filter overload
        ' below, this one always uses the shared connection.
        Dim filter As CESType_FilterRule
        Dim cFil As New cRuleQryRepo()
        cFil.Connect(SharedState.ConnState, "", "")
        Dim rules As New cRuleQrys()
        filter = New CESType_FilterRule()
        filter.Ids = ruleIds
        filter.ContainDisabled = bContainDisabled
        rules = cFil.GetAll(filter)
        If rules Is Nothing Then
            Throw New Exception(cFil.ErrDescription)
        End If
        Return rules
    End Function

    Public Function GetRuleQrys(ByVal filter As CESType_FilterRule, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleQrys
        Dim cFil As New cRuleQryRepo()
        Dim rules As cRuleQrys
        ' IsLoadFromLocal True switches to ConnectLocal, which is given only
        ' SharedState.ConnState.db; otherwise the normal shared connection is used. The filter is
        ' passed through unchanged.
        If IsLoadFromLocal = True Then
            cFil.ConnectLocal(SharedState.ConnState.db, "")
        Else
            cFil.Connect(SharedState.ConnState, "", "")
        End If
        rules = New cRuleQrys()
        rules = cFil.GetAll(filter)
        If rules Is Nothing Then
            Throw New Exception(cFil.ErrDescription)
        Else
            Return rules
        End If
    End Function


    '获取用户的新增用户及表单操作规则
    Public Function GetRuleInsDts(ByVal filter As CESType_FilterRule) As cRuleInsDTs
        ' Filter overload: failure is signalled by a Nothing list, which becomes an exception.
        Dim cDao As New cRuleInsDTRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As New cRuleInsDTs()
        rules = cDao.GetList(filter)
        If rules Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function

    Public Function GetRuleInsDts(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleInsDTs
        ' Here IsLoadFromLocal goes to GetList instead of choosing a local connection, so the
        ' connection is always the shared one.
        Dim cDao As New cRuleInsDTRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleInsDTs

        rules = cDao.GetList(ruleIds, IsLoadFromLocal)

        ' Failure is judged by ErrNumber, not by a Nothing result. A Nothing list with ErrNumber 0
        ' is returned to the caller as it is, and the rule getters below follow the same pattern.
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function

    Public Function GetRuleUpdates(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleUpds
        Dim cDao As New cRuleUpdRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleUpds
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    Public Function GetRuleDelDetails(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleDelDetails
        Dim cDao As New cRuleDelDetailRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleDelDetails
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    Public Function GetRuleInsDetails(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleInsDetails
        Dim cDao As New cRuleInsDetailRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleInsDetails
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    Public Function GetRuleNewCases(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleNewCases
        Dim cDao As New cRuleNewCaseRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleNewCases
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    Public Function GetRuleDelCases(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleDelCases
        Dim cDao As New cRuleDelCaseRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleDelCases
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    Public Function GetRuleNewWords(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleNewWords
        Dim cDao As New cRuleNewWordRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleNewWords
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    ' 获取Web Api编写规则
    Public Function GetRuleWebApiWriters(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleWebApiWriters
        ' Same ErrNumber-based pattern as the other ruleIds getters; IsLoadFromLocal is forwarded
        ' to GetList.
        Dim cWebApiWriter As New cRuleWebApiWriterRepo()
        cWebApiWriter.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleWebApiWriters
        rules = cWebApiWriter.GetList(ruleIds, IsLoadFromLocal)
        If cWebApiWriter.ErrNumber <> 0 Then
            Throw New Exception(cWebApiWriter.ErrDescription)
        Else
            Return rules
        End If
    End Function

    Public Function GetRuleWebApiReaders(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleWebApiReaders
        Dim cWebApiReader As New cRuleWebApiReaderRepo()
        cWebApiReader.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleWebApiReaders
        rules = cWebApiReader.GetList(ruleIds, IsLoadFromLocal)
        If cWebApiReader.ErrNumber <> 0 Then
            Throw New Exception(cWebApiReader.ErrDescription)
        Else
            Return rules
        End If
    End Function

    Public Function GetRuleProcedures(ByVal ruleIds As String, Optional ByVal IsLoadFromLocal As Boolean = False) As cRuleProcedures
        Dim cDao As New cRuleProceduresRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleProcedures
        rules = cDao.GetList(ruleIds, IsLoadFromLocal)
        If cDao.ErrNumber <> 0 Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function

    ''' <summary>
    ''' The filter overload also checks ErrNumber, so it can hand back Nothing when the repository
    ''' reports no error.
    ''' </summary>
    Public Function GetRuleProcedures(ByVal filter As CESType_FilterRule) As cRuleProcedures
        Dim cFil As New cRuleProceduresRepo()
        cFil.Connect(SharedState.ConnState, "", "")
        Dim rules As cRuleProcedures = cFil.GetList(filter)

        If cFil.ErrNumber <> 0 Then
            Throw New Exception(cFil.ErrDescription)
        Else
            Return rules
        End If
    End Function

    Public Function CopyFilterRule(ByVal filter As CESType_FilterRule) As CESType_FilterRule
        ' Copies seven fields into a new filter, so assigning fields on the returned copy leaves
        ' the original's fields as they were. ContainDisabled, and any other field not listed,
        ' keeps the new instance's initial value.
        Dim ruleFilter As New CESType_FilterRule()
        With ruleFilter
            .Ids = filter.Ids
            .Names = filter.Names
            .Op = filter.Op
            .rtIds = filter.rtIds
            .RuleType = filter.RuleType
            .SuperRuleType = filter.SuperRuleType
            .wftId = filter.wftId
        End With
        Return ruleFilter
    End Function

    ' 仅获取智慧数表, 用于客户端触发修改. 会获取结构数
    Public Function GetRtTablesLocal(ByVal rtIds As String) As ESRtTables
        ' Connects locally with the db part of the shared state. It differs from
        ' GetRtTables(String) only in that connection and in the True passed as GetAll's last
        ' argument.
        Dim cDao As New ESRtTableRepo()
        cDao.ConnectLocal(SharedState.ConnState.db, "")
        Dim tables As New ESRtTables()
        tables = cDao.GetAll(rtIds, True, False, False, True)
        If tables Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        End If
        Return tables
    End Function
    Public Function GetRtTables(ByVal rtIds As String) As ESRtTables
        Dim cDao As New ESRtTableRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim tables As New ESRtTables()
        tables = cDao.GetAll(rtIds, True, False, False, False)
        If tables Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        End If
        Return tables
    End Function
    ' 获取智慧数表连接可见性
    Public Function GetRtTables(ByVal filter As CESType_FilterRtTable) As ESRtTables
        ' The filter overload passes three fixed flags (True, False, False) with the filter. A
        ' Nothing result becomes an exception.
        Dim cDao As New ESRtTableRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim tables As New ESRtTables()
        tables = cDao.GetAll(filter, True, False, False)
        If tables Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        End If
        Return tables
    End Function
    '获取可用于组装sql的临时表/临时快照
    Public Function GetTmpWords() As ESTmpWords
        Dim daoTmp As New ESTmpWordRepo()
        daoTmp.Connect(SharedState.ConnState, "", "")
        Dim tmps As New ESTmpWords()
        tmps = daoTmp.GetAll()
        If tmps Is Nothing Then
            Throw New Exception(daoTmp.ErrDescription)
        Else
            Return tmps
        End If
    End Function

    Public Function GetTmps(ByVal userId As Integer, Optional ByVal isForHand As Boolean = False, Optional ByVal isForAuto As Boolean = False, Optional ByVal isForSnapshot As Boolean = False, Optional ByVal includeCompletedTemporary As Boolean = False, _
                                   Optional ByVal includeNotVerified As Boolean = False, Optional ByVal includeDraft As Boolean = False) As cTmps
        ' The flags are forwarded in signature order to GetAllForDesigner, and all of them default
        ' to False.
        Dim ts As New cTmpRepo()
        ts.Connect(SharedState.ConnState, "", "")
        Dim tmps As New cTmps()
        tmps = ts.GetAllForDesigner(userId, isForHand, isForAuto, isForSnapshot, includeCompletedTemporary, includeNotVerified, includeDraft)
        If tmps Is Nothing Then
            Throw New Exception(ts.ErrDescription)
        Else
            Return tmps
        End If
    End Function
    Public Function GetTmps(Optional ByVal withWorkflow As Boolean = False, Optional ByVal isHand As Integer = 0) As cTmps
        Dim ts As New cTmpRepo()
        ts.Connect(SharedState.ConnState, "", "")
        Dim tmps As New cTmps()
        ' withWorkflow True ignores isHand. Otherwise GetAll receives isHand between two empty
        ' strings.
        If withWorkflow Then
            tmps = ts.GetAll_WithWorkflow()
        Else
            tmps = ts.GetAll("", isHand, "")
        End If
        If tmps Is Nothing Then
            Throw New Exception(ts.ErrDescription)
        Else
            Return tmps
        End If
    End Function
    Public Function GetTmpsWithoutWorkflow() As cTmps
        Dim ts As New cTmpRepo()
        ts.Connect(SharedState.ConnState, "", "")
        Dim tmps As New cTmps()
        tmps = ts.GetAll_WithoutWorkflow()
        If tmps Is Nothing Then
            Throw New Exception(ts.ErrDescription)
        Else
            Return tmps
        End If
    End Function
    ''' <summary>
    ''' A call with two Integer arguments binds here rather than to the userId overload with Boolean
    ''' flags, because Integer matches classId exactly. complete defaults to True and is followed by
    ''' two fixed False arguments.
    ''' </summary>
    Public Function GetTmps(ByVal userId As Integer, ByVal classId As Integer, Optional ByVal complete As Boolean = True) As cTmps
        Dim ts As New cTmpRepo()
        ts.Connect(SharedState.ConnState, "", "")
        Dim tmps As New cTmps()
        tmps = ts.GetAll(userId, classId, complete, False, False)
        If tmps Is Nothing Then
            Throw New Exception(ts.ErrDescription)
        Else
            Return tmps
        End If
    End Function

    Public Function GetTmpClasses() As ESTmpClasss
        Dim cDao As New ESTmpClassRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESTmpClasss()
        classes = cDao.GetAll(0)
        If classes Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return classes
        End If
    End Function
    Public Function GetTmpClassTree() As ESTmpClasss
        Dim cDao As New ESTmpClassRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESTmpClasss()
        ' The tree is keyed by ConnState.loginInfo.userId rather than the
        ' SharedState.CurrentUser.Id used by other functions in this module.
        classes = cDao.GetTree(SharedState.ConnState.loginInfo.userId, False)
        If classes Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return classes
        End If
    End Function

    Public Function GetMenus(ByVal userId As Integer, Optional ByVal includeRpt As Boolean = False, Optional ByVal includeDev As Boolean = False, Optional ByVal includeAdvance As Boolean = False) As cMenus
        ' Same DesignAllUserIds check as GetDbTablesForDesigner: a current user reported in that
        ' list loads menus with userId 0.
        If PubFunc.ItemExists(CStr(SharedState.CurrentUser.Id), SharedState.AclRule.DesignAllUserIds, ",") Then
            userId = 0  '显示全部表
        End If

        Dim cDao As New cMenuRepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim menus As New cMenus()
        menus = cDao.GetAllOfDesigner(userId, includeRpt, includeDev, includeAdvance)
        If menus Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return menus
        End If
    End Function

    ' UI.对象管理. 通过对象操作获取对象列表
    Public Function GetBOsForDesigner(ByVal opType As Integer, ByVal userId As Integer, ByVal rtClassId As Integer, ByVal ParamArray objTypes() As CESEnum_objType) As cBOs
        ' Joins the integer forms of the enum values with commas and no spaces, placing a comma
        ' before every item except the first. Two types with values 3 and 5 give "3,5"; no types
        ' give "", which still goes into the filter.
        Dim sObjTypes As String = ""
        For i As Integer = 0 To objTypes.Length - 1
            If i > 0 Then
                sObjTypes = sObjTypes + ","
            End If
            sObjTypes = sObjTypes + CType(objTypes(i), Integer).ToString()
        Next

        Dim cDao As New cBORepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim filter As New CESType_FilterObj
        filter.OpType = opType
        filter.ObjTypes = sObjTypes
        filter.UserId = userId
        filter.rtClassId = rtClassId

        Dim cos As New cBOs()
        cos = cDao.GetAllForDesigner(filter)
        If cos Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return cos
        End If
    End Function

    ' UI.获取对象列表. [20110801_1719] 仅智慧数表. [20111121_1718]另加流程.
    Public Function GetBOsForDesigner(ByVal filter As CESType_FilterObj) As cBOs
        ' The caller supplies a ready-made filter, which goes to the same GetAllForDesigner query
        ' as the ParamArray overload.
        Dim cDao As New cBORepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim cos As New cBOs()
        cos = cDao.GetAllForDesigner(filter)
        If cos Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return cos
        End If
    End Function

    Public Function GetBOs(ByVal opType As Integer, ByVal userId As Integer, ByVal rtClassId As Integer, ByVal ParamArray objTypes() As CESEnum_objType) As cBOs
        ' Builds the same comma list as GetBOsForDesigner, but calls GetAll instead of the
        ' designer query.
        Dim sObjTypes As String = ""
        For i As Integer = 0 To objTypes.Length - 1
            If i > 0 Then
                sObjTypes = sObjTypes + ","
            End If
            sObjTypes = sObjTypes + CType(objTypes(i), Integer).ToString()
        Next

        Dim cDao As New cBORepo()
        cDao.Connect(SharedState.ConnState, "", "")
        Dim filter As New CESType_FilterObj
        filter.OpType = opType
        filter.ObjTypes = sObjTypes
        filter.UserId = userId
        filter.rtClassId = rtClassId

        Dim cos As New cBOs()
        cos = cDao.GetAll(filter)
        If cos Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return cos
        End If
    End Function

    '获取当前用户的数据权限
    Public Sub GetAclScope(ByRef rwDeptId As Integer, ByRef useRwRole As Boolean)
        ' safe is created first but connected only after the user record decides which second
        ' argument to pass.
        Dim safe As New ESGlobalSafeRepo()
        Dim dao As New ESUserRepo()
        dao.Connect(SharedState.ConnState, "", "")
        ' user is declared as Object, so LinkId is resolved late-bound at run time. If GetOne
        ' returns Nothing, reading LinkId raises a NullReferenceException.
        Dim user As Object = dao.GetOne(SharedState.ConnState.loginInfo.userId, Nothing, False, False, False, False, Nothing)
        ' A user whose LinkId is above 0 reads the ACL settings with "ESSystem" as the second
        ' Connect argument; any other user passes "".
        If user.LinkId > 0 Then
            safe.Connect(SharedState.ConnState, "ESSystem", "")
        Else
            safe.Connect(SharedState.ConnState, "", "")
        End If
        Dim aclArgs As CESType_AclRule = safe.GetAclRule()
        If aclArgs Is Nothing Then
            Throw New Exception(safe.ErrDescription)
        End If

        ' These two values are what the caller receives when RWScope is 0, and rwDeptId also keeps
        ' -1 when RWDeptSet is neither 1 nor 2.
        rwDeptId = -1
        useRwRole = False
        If (aclArgs.RWScope) = 0 Then
            ' 如果读写范围是“全部”，都可以
        Else
            ' Worked example: RWScope 3, RWDeptSet 2 and RWRoleSet 1 give rwDeptId =
            ' CurrentUser.OrgId and useRwRole True. With RWDeptSet 0 instead, rwDeptId stays -1
            ' while useRwRole still becomes True.
            If (aclArgs.RWDeptSet = 1) Then
                rwDeptId = SharedState.CurrentUser.DeptId ' 部门内--只能修改自己部门/子部门的
            Else
                If (aclArgs.RWDeptSet = 2) Then
                    rwDeptId = SharedState.CurrentUser.OrgId ' 单位内--只能修改自己单位的

                End If
            End If

            If (aclArgs.RWRoleSet = 1) Then ' 仅本角色--只能修改相同角色的
                useRwRole = True
            End If
        End If
    End Sub

    Public Function UseNewSaveForm(formName As String, formVersion As Integer) As Boolean
        ' errMsg starts empty and is echoed only if it is non-empty after the call. The flag from
        ' the manager is returned either way.
        UseNewSaveForm = False
        Dim errMsg As String = ""
        UseNewSaveForm = SharedState.Manager.UseNewVersionOfSaveForm(formName, formVersion, errMsg)
        If errMsg <> "" Then
            ErrorControl.EchoMsg(errMsg)
        End If
    End Function

    Public Sub ReservedNoOp(formName As String)
    End Sub

    Public Sub ShowNewVersionNotice()
        ErrorControl.EchoMsg("new version")
    End Sub

    '获取系统公告,按公告开始时间排序
    Public Function GetBanners(ByVal top As Integer, Optional size As Integer = 0) As cESBanners
        ' top and size (default 0) are forwarded unchanged. Errors are judged by ErrNumber, so
        ' whatever GetAll produced is returned when that number is 0.
        Dim retBanners As New cESBanners()
        Dim bannerDao As New cESBannerRepo()
        bannerDao.Connect(SharedState.ConnState, "", "")
        retBanners = bannerDao.GetAll(top, size)
        If bannerDao.ErrNumber <> 0 Then Throw New Exception(bannerDao.ErrDescription)
        Return retBanners
    End Function
    '获取Cad文件编写规则
    Public Function GetCadWriters(scdt As CESEnum_CaxDocType) As cRuleCadWriters
        ' scdt is the only query argument. A Nothing result becomes an exception.
        Dim cDao As New cRuleCadWriterRepo()
        Dim rules As New cRuleCadWriters()
        cDao.Connect(SharedState.ConnState, "", "")
        rules = cDao.GetAll(scdt)
        If rules Is Nothing Then
            Throw New Exception(cDao.ErrDescription)
        Else
            Return rules
        End If
    End Function
    ' 30.获取所有标准数据源
    Public Function GetDataSources() As cESDataSources
        ' A Nothing result becomes an exception; an empty collection is returned as it is.
        Dim ds As New ESDataSourceRepo()
        ds.Connect(SharedState.ConnState, "", "")
        Dim sources As New cESDataSources()
        sources = ds.GetAll()
        If sources Is Nothing Then
            Throw New Exception(ds.ErrDescription)
        Else
            Return sources
        End If
    End Function
    '获取目录,按分类条件中的分类类型筛选! 传0或 CESEnum_StdType.STD_CLASS_CLASS 返回目录树
    Public Function GetStdClasses(Optional ByVal stdType As CESEnum_StdType = 0) As ESStdClass
        ' Both GetStdClasses overloads return the repository's GetAll result. The argument type,
        ' enum or String, decides which GetAll overload runs.
        Dim cdao As New ESStdClassRepo()
        cdao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESStdClass()
        classes = cdao.GetAll(stdType)

        If classes Is Nothing Then
            Throw New Exception(cdao.ErrDescription)
        Else
            Return classes
        End If
    End Function

    Public Function GetWebApiClasses() As ESWebApiClass
        Dim cdao As New ESWebApiClassRepo()
        cdao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESWebApiClass()
        classes = cdao.GetAll()

        If classes Is Nothing Then
            Throw New Exception(cdao.ErrDescription)
        Else
            Return classes
        End If
    End Function

    '获取所有分类
    Public Function GetStdClasses(Optional ByVal sPath As String = "") As ESStdClass
        Dim cdao As New ESStdClassRepo()
        cdao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESStdClass()
        classes = cdao.GetAll(sPath)

        If classes Is Nothing Then
            Throw New Exception(cdao.ErrDescription)
        Else
            Return classes
        End If
    End Function

    Public Function GetViewClasses() As ESViewClass
        Dim cdao As New ESViewClassRepo()
        cdao.Connect(SharedState.ConnState, "", "")
        Dim classes As New ESViewClass()
        classes = cdao.GetAll()

        If classes Is Nothing Then
            Throw New Exception(cdao.ErrDescription)
        Else
            Return classes
        End If
    End Function

    Public Function GetWaterMarking(ByVal classPath As String, ByVal templateId As Integer) As ESWaterMarking
        ' Connects with the shared state and queries by class path and template id together.
        Dim dao As New ESSheetPropRepo()
        dao.Connect(SharedState.ConnState, "", "")

        Dim wm As ESWaterMarking = dao.GetWaterMarking(classPath, templateId)
        ' Errors are detected by a non-empty ErrDescription and raised through Err.Raise with
        ' number -1, not by a Nothing result. A Nothing watermark with no error text is therefore
        ' returned to the caller.
        If String.IsNullOrEmpty(dao.ErrDescription) = False Then
            Err.Raise(-1, Nothing, dao.ErrDescription)
        End If

        Return wm
    End Function

    Public Function GetTmpOpGroups(ruleIds As String) As List(Of cTmpOpGroup)
        Dim dao As New cTmpOpGroupRepo()
        dao.Connect(SharedState.ConnState, "", "")

        Dim rtFilter As New CESType_FilterRule()
        rtFilter.rtIds = ruleIds

        ' GetAll receives ruleIds and 0 directly. On Nothing, Err.Raise passes on the repository's
        ' own error number.
        Dim retList As List(Of cTmpOpGroup) = dao.GetAll(ruleIds, 0)
        If retList Is Nothing Then
            Err.Raise(dao.ErrNumber, , dao.ErrDescription)
        End If

        Return retList
    End Function

    '仅获取用于触发的基本规则. 用于客户端虚拟触发修改,
    Public Function GetRules(ByVal rtIds As String, Optional ByVal ruleIds As String = "") As cRules
        Dim dao As New cRuleBaseRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim filter As New CESType_FilterRule()
        filter.rtIds = rtIds
        ' An empty or Nothing ruleIds leaves Ids unset, so rtIds is the only value this function
        ' puts on the filter.
        If String.IsNullOrEmpty(ruleIds) = False Then
            filter.Ids = ruleIds
        End If

        Dim rules As cRules = dao.GetAll(filter)
        If rules Is Nothing Then
            Err.Raise(dao.ErrNumber, , dao.ErrDescription)
        End If

        Return rules
    End Function

    Public Function GetTmpName(ByVal tmpIds As String) As String
        Dim dao As New cTmpRepo()
        dao.Connect(SharedState.ConnState, "", "")
        Dim tmps As cTmp = dao.GetOne(tmpIds, CESEnum_KeyName.id, False, False)
        ' Err.Raise throws, so Name is read only when GetOne returned an object for the id-keyed
        ' lookup.
        If tmps Is Nothing Then
            Err.Raise(dao.ErrNumber, , dao.ErrDescription)
        End If
        Return tmps.Name
    End Function

    ' 获取用户登录规则
    Public Function GetLoginRule(ByVal connState As CESTypeConnState) As CESType_LoginRule
        Dim dao As New ESGlobalSafeRepo()
        ' Connects with the caller's connState rather than SharedState.ConnState, so the shared
        ' state does not need to be set for this call.
        dao.Connect(connState, "", "")
        Dim rtLogin As CESType_LoginRule = dao.GetLoginRule()

        If rtLogin Is Nothing Then
            Err.Raise(dao.ErrNumber, , dao.ErrDescription)
        End If

        Return rtLogin
    End Function

End Module
