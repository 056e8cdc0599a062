Imports System.IO

''' <summary>The server's data through DataGateway, signed in as Alice (7) on the tests' server.xml.</summary>
Public Class DataGatewayTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for every Fact, so StartAddIn runs once before each
    ''' test in this file.
    ''' </summary>
    Public Sub New()
        StartAddIn()
    End Sub

    <Fact>
    Public Sub GetDeptId_GivesIdNameAndIsOuter_AndThrowsOnAnUnknownPath()
        Dim name As String = ""
        Dim isOuter As Boolean
        ' The path walks from a parent to a child department, and the id, the name and isOuter all
        ' come from the last segment.
        Assert.Equal(2, DataGateway.GetDeptId("Head Office\Sales", name, isOuter))
        Assert.Equal("Sales", name)
        Assert.True(isOuter)

        ' ThrowsAny is used because the failure may be of a type derived from Exception. The
        ' checks after it expect both ByRef outputs to be reset to "" and False even though the
        ' lookup failed.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() DataGateway.GetDeptId("Nowhere", name, isOuter))
        Assert.Equal("dept not found: Nowhere", ex.Message)
        Assert.Equal("", name)
        Assert.False(isOuter)
    End Sub

    <Fact>
    Public Sub Organisation_DepartmentsRolesAndUsers()
        Assert.Equal("Sales", DataGateway.GetDeptName(2))
        ' Department 2 sits under department 1, so the list of top-level departments (parentId 0)
        ' leaves it out. Filtering by "Head Office" returns that department together with its
        ' child.
        Assert.Equal("1,2,3", Ids(DataGateway.GetDeptList()))
        Assert.Equal("1,3", Ids(DataGateway.GetDeptList(parentId:=0)))
        Assert.Equal("1,2", Ids(DataGateway.GetDeptListByFilter("Head Office")))
        Assert.Equal("1", Ids(DataGateway.GetRoles(True)))
        Assert.Equal("2", Ids(DataGateway.GetRoles(False, "Cl")))
        Assert.Equal("2", Ids(DataGateway.GetRoles("Staff")))
        Assert.Equal("Admin", DataGateway.GetRole(1).Name)
        Assert.True(DataGateway.IsRoleBuiltIn(1))
        Assert.False(DataGateway.IsRoleBuiltIn(5))
        Assert.Equal("1", Ids(DataGateway.GetRoleGroups()))
        Assert.Equal("4", Ids(DataGateway.GetRoleClasses()))
        Assert.Equal("7,8", Ids(DataGateway.GetDesignerUsers()))
        Assert.Equal("8,9", Ids(DataGateway.GetUserList(roleId:=2)))
        Assert.Equal("8", Ids(DataGateway.GetUserList(deptId:=2)))
        Assert.Equal("7,8", Ids(DataGateway.GetUserList(path:="Head Office")))
        Assert.Equal("9", Ids(DataGateway.GetUserList("Car", rteIsOuter:=True)))
        Assert.Throws(Of Exception)(Function() DataGateway.GetRole(5))
    End Sub

    <Fact>
    Public Sub GetDbTablesForDesigner_ListsEveryDesignersTablesOnlyForDesignAllUsers()
        ' Signed in as user 7, who may design for all users, the test expects designer 8's query
        ' and map tables (10, 11) and rewrite tables (10, 12).
        Assert.Equal("10,11", Ids(DataGateway.GetDbTablesForDesigner(8, isQry:=True, isMap:=True)))
        Assert.Equal("10,12", Ids(DataGateway.GetDbTablesForDesigner(8, isRewrite:=True)))

        ' Bob is not in DesignAllUserIds: he sees his own tables only.
        ConnState.loginInfo.userId = 8
        ' The user id is changed first and ReLogin comes after it, because the following lookups
        ' are expected to answer as user 8. As user 8 the lists shrink to tables 11 and 12.
        ESXlMain.ReLogin()
        Assert.Equal("11", Ids(DataGateway.GetDbTablesForDesigner(8, isQry:=True)))
        Assert.Equal("12", Ids(DataGateway.GetDbTablesForDesigner(8, isRewrite:=True)))

        ' With no table kind flag set, the call is expected to throw instead of returning an empty
        ' list.
        Assert.Throws(Of Exception)(Function() DataGateway.GetDbTablesForDesigner(8))
    End Sub

    <Fact>
    Public Sub Tables_FieldsAndStandards()
        Assert.Equal("1,2", Ids(DataGateway.GetDataDomains()))
        Assert.Equal("2", Ids(DataGateway.GetDbFields(11)))
        Assert.True(DataGateway.DataTableExists("Orders"))
        Assert.False(DataGateway.DataTableExists("Invoices"))
        ' With the default flags, table 12 stays hidden. Asking with both extra flags set to True
        ' adds it. CanUseOpenQuery then gives True for {10, 11} and False once 12 is in the set.
        Dim visible As ESDBTables = DataGateway.GetDbTables(New CESType_FilterTable())
        Assert.Equal("10,11", Ids(visible))
        Assert.True(DataGateway.CanUseOpenQuery(visible))
        Dim all As ESDBTables = DataGateway.GetDbTables(New CESType_FilterTable(), True, True)
        Assert.Equal("10,11,12", Ids(all))
        Assert.False(DataGateway.CanUseOpenQuery(all))
        ' The temp file holds a minimal tables document with one dbTable element, so the only id
        ' that can come back is 40.
        Dim tablesFile As String = Path.GetTempFileName()
        File.WriteAllText(tablesFile, "<tables><dbTable id=""40"" name=""imported"" /></tables>")
        Assert.Equal("40", Ids(DataGateway.GetDbTablesFromXml(tablesFile)))

        Assert.Equal("2", Ids(DataGateway.GetStdDropdowns(classId:=2)))
        Assert.Equal("1", Ids(DataGateway.GetStdDropdowns(designerId:=7)))
        Assert.Equal("3", Ids(DataGateway.GetStdFormControls(1)))
        Assert.Equal("4", Ids(DataGateway.GetStdLists(designerId:=7)))
        Assert.Equal("6", Ids(DataGateway.GetWebApis(designerId:="8")))
        Assert.Equal("2", Ids(DataGateway.GetStdTrees(NotMultiFlds:=True)))
        Assert.Equal("2", Ids(DataGateway.GetStdTrees(bCheckUserAuthority:=True)))
        Assert.Equal(2, DataGateway.GetStdTree(2).Id)
        ' Given a comma list of ids, the test expects the tree with id 1, the first in the list.
        Assert.Equal(1, DataGateway.GetStdTree("1,2").Id)
        Assert.Equal("1", Ids(DataGateway.GetFillStds(CType(1, CESEnum_StdType))))
        Assert.Equal("2", Ids(DataGateway.GetFillStds(CType(1, CESEnum_StdType), True)))
        Assert.Equal("1", Ids(DataGateway.GetFillStds(stdTypes:="1,3", Name:="Wei")))
        Assert.Equal("1", Ids(DataGateway.Get2dBarCodes(3)))
        Assert.Equal("1", Ids(DataGateway.GetDataSources()))
        Assert.Equal("2", Ids(DataGateway.GetStdClasses(CType(2, CESEnum_StdType))))
        Assert.Equal("2", Ids(DataGateway.GetStdClasses("Units\Length")))
        Assert.Equal("1", Ids(DataGateway.GetWebApiClasses()))
        Assert.Equal("1", Ids(DataGateway.GetViewClasses()))
    End Sub

    <Fact>
    Public Sub RuleLoaders_ReadTheServerOrTheLocalDatabase()
        Assert.Equal("1", Ids(DataGateway.GetRuleQrys("")))
        Assert.Equal("1,2", Ids(DataGateway.GetRuleQrys("", True)))
        Dim filter As New CESType_FilterRule()
        filter.rtIds = "10"
        ' With rtIds "10", the True flag reads rule 21 and no flag reads rule 1. Both come from
        ' the same filter object.
        Assert.Equal("21", Ids(DataGateway.GetRuleQrys(filter, True)))
        Assert.Equal("1", Ids(DataGateway.GetRuleQrys(filter)))
        ' rtIds is cleared before RuleType is set, so only the type filter applies to the loaders
        ' that take the filter.
        filter.rtIds = ""
        filter.RuleType = 4
        Assert.Equal("2", Ids(DataGateway.GetRuleInsDts(filter)))
        Assert.Equal("1", Ids(DataGateway.GetRuleInsDts("1")))
        Assert.Equal("3", Ids(DataGateway.GetRuleUpdates("3")))
        Assert.Equal("22", Ids(DataGateway.GetRuleUpdates("", True)))
        Assert.Equal("4", Ids(DataGateway.GetRuleDelDetails("")))
        Assert.Equal("5", Ids(DataGateway.GetRuleInsDetails("")))
        Assert.Equal("6", Ids(DataGateway.GetRuleNewCases("")))
        Assert.Equal("7", Ids(DataGateway.GetRuleDelCases("")))
        Assert.Equal("8", Ids(DataGateway.GetRuleNewWords("")))
        Assert.Equal("9", Ids(DataGateway.GetRuleWebApiWriters("")))
        Assert.Equal("10", Ids(DataGateway.GetRuleWebApiReaders("")))
        Assert.Equal("12", Ids(DataGateway.GetRuleProcedures("12")))
        ' RuleType goes back to 0 so that wftId 2 alone picks procedure 11.
        filter.RuleType = 0
        filter.wftId = 2
        Assert.Equal("11", Ids(DataGateway.GetRuleProcedures(filter)))
        Assert.Equal("2", Ids(DataGateway.GetRules("10", "2")))
        Assert.Equal("1,2", Ids(DataGateway.GetRules("10")))
        Assert.Equal("2", Ids(DataGateway.GetCadWriters(CType(1, CESEnum_CaxDocType))))
        Assert.Equal("2", Ids(DataGateway.GetTmpOpGroups("2")))
        Assert.Equal("30", Ids(DataGateway.GetRtTablesLocal("")))
        Assert.Equal("11", Ids(DataGateway.GetRtTables("11")))
        Assert.Equal("10,11", Ids(DataGateway.GetRtTables(New CESType_FilterRtTable())))
    End Sub

    <Fact>
    Public Sub RuleLoaders_FailWhenTheServerCannotBeRead()
        ' Pointing the server at a file that does not exist makes every loader below fail. The
        ' first message is expected to name that path. GetRules and GetWaterMarking use ThrowsAny,
        ' so they may raise derived exception types.
        ConnState.server = Path.Combine(Path.GetTempPath(), "no-such-server.xml")

        Assert.Contains("no-such-server.xml", Assert.Throws(Of Exception)(Function() DataGateway.GetRuleInsDts("1")).Message)
        Assert.Throws(Of Exception)(Function() DataGateway.GetRuleQrys(New CESType_FilterRule()))
        Assert.ThrowsAny(Of Exception)(Function() DataGateway.GetRules("10"))
        Assert.ThrowsAny(Of Exception)(Function() DataGateway.GetWaterMarking("Finance", 5))
        Assert.Throws(Of Exception)(Function() DataGateway.GetBanners(1))
    End Sub

    <Fact>
    Public Sub Templates_MenusAndObjects()
        Assert.Equal("1", Ids(DataGateway.GetTmpWords()))
        ' Template 5 comes back by default, and includeDraft adds template 6. For user 8 and class
        ' 2, the explicit False argument returns 6, while the shorter call returns nothing.
        Assert.Equal("5", Ids(DataGateway.GetTmps(0)))
        Assert.Equal("5,6", Ids(DataGateway.GetTmps(0, includeDraft:=True)))
        Assert.Equal("5", Ids(DataGateway.GetTmps(True)))
        Assert.Equal("6", Ids(DataGateway.GetTmps(False, 2)))
        Assert.Equal("6", Ids(DataGateway.GetTmpsWithoutWorkflow()))
        Assert.Equal("6", Ids(DataGateway.GetTmps(8, 2, False)))
        Assert.Equal("", Ids(DataGateway.GetTmps(8, 2)))
        Assert.Equal("1,2", Ids(DataGateway.GetTmpClasses()))
        Assert.Equal("1", Ids(DataGateway.GetTmpClassTree()))
        Assert.Equal("Monthly Report", DataGateway.GetTmpName("5"))
        Assert.Contains("not found", Assert.ThrowsAny(Of Exception)(Function() DataGateway.GetTmpName("99")).Message)

        Assert.Equal("1", Ids(DataGateway.GetMenus(8)))
        Assert.Equal("1,2", Ids(DataGateway.GetMenus(8, includeRpt:=True)))
        Assert.Equal("1", Ids(DataGateway.GetBOsForDesigner(1, 7, 2, CType(3, CESEnum_objType), CType(8, CESEnum_objType))))
        Assert.Equal("1,2", Ids(DataGateway.GetBOs(1, 7, 2, CType(3, CESEnum_objType), CType(8, CESEnum_objType))))
        Dim filter As New CESType_FilterObj()
        filter.OpType = 2
        Assert.Equal("3", Ids(DataGateway.GetBOsForDesigner(filter)))
        Assert.Equal("2,3", Ids(DataGateway.GetBanners(2)))
        ' The watermark is picked by department path and a number: "Finance\Budgets" with 5 gives
        ' 1, and "Finance" with 6 gives 2. An unmatched path gives Nothing rather than an error,
        ' unlike the unreadable-server case above.
        Assert.Equal(1, DataGateway.GetWaterMarking("Finance\Budgets", 5).Id)
        Assert.Equal(2, DataGateway.GetWaterMarking("Finance", 6).Id)
        Assert.Null(DataGateway.GetWaterMarking("Other", 5))
        Assert.Equal("password", DataGateway.GetLoginRule(ConnState).Name)
    End Sub

    <Fact>
    Public Sub GetAclScope_FollowsTheReadWriteRule()
        ' Two users are shared by every case here: user 7 has deptId 4 and orgId 2, and user 8
        ' carries a linkId.
        Const users As String = "<user id=""7"" deptId=""4"" orgId=""2"" /><user id=""8"" linkId=""5"" />"
        ' With rwScope 0, the test expects rwDeptId -1 and useRwRole False, even though rwDeptSet
        ' and rwRoleSet are both 1.
        UseServer(users & "<aclRule rwScope=""0"" rwDeptSet=""1"" rwRoleSet=""1"" />")
        ESXlMain.ReLogin()
        Dim rwDeptId As Integer
        Dim useRwRole As Boolean
        DataGateway.GetAclScope(rwDeptId, useRwRole)
        Assert.Equal(-1, rwDeptId)
        Assert.False(useRwRole)

        ' No ReLogin is called here. Only the aclRule changes, and with rwScope 1 and rwDeptSet 1
        ' the expected dept is user 7's deptId 4, with rwRoleSet 1 giving True.
        UseServer(users & "<aclRule rwScope=""1"" rwDeptSet=""1"" rwRoleSet=""1"" />")
        DataGateway.GetAclScope(rwDeptId, useRwRole)
        Assert.Equal(4, rwDeptId)
        Assert.True(useRwRole)

        ' User 8 is linked, so the rule is read through the ESSystem connection.
        UseServer(users & "<aclRule rwScope=""1"" rwDeptSet=""2"" rwRoleSet=""0"" />", 8)
        ' For user 8 with rwDeptSet 2 and rwRoleSet 0, the test expects 2 and False.
        DataGateway.GetAclScope(rwDeptId, useRwRole)
        Assert.Equal(2, rwDeptId)
        Assert.False(useRwRole)

        UseServer(users)
        ' When the server has no aclRule element, the message ends in an empty name. A Sub lambda
        ' is used because GetAclScope returns nothing.
        Assert.Equal("aclRule not found: ", Assert.Throws(Of Exception)(Sub() DataGateway.GetAclScope(rwDeptId, useRwRole)).Message)
    End Sub

    <Fact>
    Public Sub ParseDataFilterConds_MapsAttributesAndDefaults()
        ' The first cond sets every attribute, and its op1 is the escaped ">". The second leaves
        ' op and logic out and gives itemData and dataType values that are not numbers, to check
        ' the defaults.
        Dim conds As CESType_DataFilterCond = DataGateway.ParseDataFilterConds(
            "<conds><cond op1=""&gt;"" rtTName=""T"" rtfName=""F"" v1=""1"" v2=""9"" itemData=""3"" dataType=""5"" leftBracket=""("" rightBracket="")"" logic=""and"" />" &
            "<cond v1="""" itemData=""x"" dataType=""abc"" /></conds>")

        Dim first As CESType_DataFilterCondItem = conds.CondList(0)
        ' The attributes are renamed on the way in: op1 becomes op, rtTName becomes TName, rtfName
        ' becomes FName, v1 becomes v, and v2 becomes v1.
        Assert.Equal({">", "T", "F", "1", "9", "(", ")", "and"}, {first.op, first.TName, first.FName, first.v, first.v1, first.LeftBracket, first.RightBracket, first.Logic})
        Assert.Equal(3, CInt(first.DateValueType))
        Assert.Equal(5, CInt(first.BaseType))
        Dim second As CESType_DataFilterCondItem = conds.CondList(1)
        ' The missing op becomes "=". itemData "x" gives DateValueType 0, and dataType "abc" gives
        ' BaseType 2. An empty string gives an empty CondList rather than an error.
        Assert.Equal({"=", "", ""}, {second.op, second.v, second.Logic})
        Assert.Equal(0, CInt(second.DateValueType))
        Assert.Equal(2, CInt(second.BaseType))
        Assert.Empty(DataGateway.ParseDataFilterConds("").CondList)
    End Sub

    <Fact>
    Public Sub CopyFilterRule_CopiesTheSevenFieldsOnly()
        Dim filter As New CESType_FilterRule()
        ' All seven copied fields get distinct values, and ContainDisabled is set to True, so a
        ' copy that took it along would fail the last check.
        filter.Ids = "1" : filter.Names = "a" : filter.Op = 2 : filter.rtIds = "3" : filter.RuleType = 4
        filter.SuperRuleType = 5 : filter.wftId = 6 : filter.ContainDisabled = True

        Dim copy As CESType_FilterRule = DataGateway.CopyFilterRule(filter)
        Assert.Equal({"1", "a", "2", "3", "4", "5", "6"}, {copy.Ids, copy.Names, CStr(copy.Op), copy.rtIds, CStr(copy.RuleType), CStr(copy.SuperRuleType), CStr(copy.wftId)})
        Assert.False(copy.ContainDisabled)
    End Sub

    <Fact>
    Public Sub AppendUiLog_AddsOneLinePerCall()
        ' The log sits in the test assembly's folder. It is deleted first so the file holds only
        ' this test's two calls, each ending in vbCrLf.
        Dim log As String = AppDomain.CurrentDomain.BaseDirectory & "uilog.txt"
        File.Delete(log)
        DataGateway.AppendUiLog("opened")
        DataGateway.AppendUiLog("closed")
        Assert.Equal("opened" & vbCrLf & "closed" & vbCrLf, File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub SaveFormAndNotices_AreShownToTheUser()
        ' Save form 2 gives True and shows nothing. Save form 3 gives False and shows exactly one
        ' message naming the form.
        Assert.Empty(ShownMessages(Sub() Assert.True(DataGateway.UseNewSaveForm("frmSave", 2))))
        Assert.Equal({"saveForm not found: frmSave"}, ShownMessages(Sub() Assert.False(DataGateway.UseNewSaveForm("frmSave", 3))))
        Assert.Equal({"new version"}, ShownMessages(AddressOf DataGateway.ShowNewVersionNotice))
    End Sub
End Class
