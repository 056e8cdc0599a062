' Stand-in for ESFpCore, the enterprise server's client library, which cannot be had here.
' The server is a plain XML data file named by CESTypeConnState.server: one element a record
' (the element's name is the record's kind, such as dept or user), its attributes the record's
' fields. ConnectLocal and the "local" loaders read the local database file (ConnState.db) the
' same way. Each repository returns the records of its kind that match its arguments; an argument
' left at its default filters nothing. Failure is reported through ErrNumber and ErrDescription.
Imports System.Xml

Namespace ESFpCore

    Public Enum CESEnum_BaseType
        BaseText = 2
    End Enum

    Public Enum CesEnum_FilterDateType
        DateNone = 0
    End Enum

    Public Enum CESEnum_StdType
        StdNone = 0
    End Enum

    Public Enum CESEnum_objType
        ObjNone = 0
    End Enum

    Public Enum CESEnum_CaxDocType
        CaxNone = 0
    End Enum

    Public Enum CESEnum_KeyName
        id
    End Enum

    Public Class CESType_LoginInfo
        Public userId As Integer
    End Class

    ''' <summary>Where the server (its data file) and the local database are, and who signed in.</summary>
    Public Class CESTypeConnState
        Public server As String
        Public db As String
        Public loginInfo As New CESType_LoginInfo
    End Class

    Public Class ESHome
    End Class

    Public Class CESType_UserOption
    End Class

    ''' <summary>One record of the data file; its fields are the element's attributes.</summary>
    Public Class ESRecord
        Friend Node As XmlElement

        Default Public ReadOnly Property Field(ByVal name As String) As String
            Get
                Return Node.GetAttribute(name)
            End Get
        End Property

        Friend Function Int(ByVal name As String) As Integer
            Dim value As Integer
            Integer.TryParse(Field(name), value)
            Return value
        End Function

        Friend Function Flag(ByVal name As String) As Boolean
            Return Field(name) = "1" OrElse Field(name).ToLower() = "true"
        End Function

        Public ReadOnly Property Id As Integer
            Get
                Return Int("id")
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Field("name")
            End Get
        End Property
    End Class

    Public Class ESDept : Inherits ESRecord
        Public ReadOnly Property IsOuter As Boolean
            Get
                Return Flag("isOuter")
            End Get
        End Property
    End Class

    Public Class ESRole : Inherits ESRecord
        Public ReadOnly Property BuiltIn As Boolean
            Get
                Return Flag("builtIn")
            End Get
        End Property
    End Class

    Public Class ESUser : Inherits ESRecord
        Public ReadOnly Property DeptId As Integer
            Get
                Return Int("deptId")
            End Get
        End Property
        Public ReadOnly Property OrgId As Integer
            Get
                Return Int("orgId")
            End Get
        End Property
        Public ReadOnly Property LinkId As Integer
            Get
                Return Int("linkId")
            End Get
        End Property
    End Class

    Public Class CESType_AclRule : Inherits ESRecord
        Public ReadOnly Property DesignAllUserIds As String
            Get
                Return Field("designAllUserIds")
            End Get
        End Property
        Public ReadOnly Property RWScope As Integer
            Get
                Return Int("rwScope")
            End Get
        End Property
        Public ReadOnly Property RWDeptSet As Integer
            Get
                Return Int("rwDeptSet")
            End Get
        End Property
        Public ReadOnly Property RWRoleSet As Integer
            Get
                Return Int("rwRoleSet")
            End Get
        End Property
    End Class

    Public Class ESStdTree : Inherits ESRecord
    End Class
    Public Class cTmp : Inherits ESRecord
    End Class
    Public Class cTmpOpGroup : Inherits ESRecord
    End Class
    Public Class CESType_LoginRule : Inherits ESRecord
    End Class
    Public Class ESWaterMarking : Inherits ESRecord
    End Class

    Public Class ESDepts : Inherits List(Of ESDept)
    End Class
    Public Class ESRoles : Inherits List(Of ESRole)
    End Class
    Public Class ESUsers : Inherits List(Of ESUser)
    End Class
    Public Class ESStdTrees : Inherits List(Of ESStdTree)
    End Class
    Public Class cTmps : Inherits List(Of cTmp)
    End Class
    Public Class ESRoleGroups : Inherits List(Of ESRecord)
    End Class
    Public Class ESRoleClasses : Inherits List(Of ESRecord)
    End Class
    Public Class ESDataDomains : Inherits List(Of ESRecord)
    End Class
    Public Class ESDBFields : Inherits List(Of ESRecord)
    End Class
    Public Class ESDBTables : Inherits List(Of ESRecord)
    End Class
    Public Class ESStdDropdowns : Inherits List(Of ESRecord)
    End Class
    Public Class ESStdFormControls : Inherits List(Of ESRecord)
    End Class
    Public Class ESStdLists : Inherits List(Of ESRecord)
    End Class
    Public Class ESWebApis : Inherits List(Of ESRecord)
    End Class
    Public Class ESFillStds : Inherits List(Of ESRecord)
    End Class
    Public Class ESStd2dBarCodes : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleQrys : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleInsDTs : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleUpds : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleDelDetails : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleInsDetails : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleNewCases : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleDelCases : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleNewWords : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleWebApiWriters : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleWebApiReaders : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleProcedures : Inherits List(Of ESRecord)
    End Class
    Public Class cRules : Inherits List(Of ESRecord)
    End Class
    Public Class ESRtTables : Inherits List(Of ESRecord)
    End Class
    Public Class ESTmpWords : Inherits List(Of ESRecord)
    End Class
    Public Class ESTmpClasss : Inherits List(Of ESRecord)
    End Class
    Public Class cMenus : Inherits List(Of ESRecord)
    End Class
    Public Class cBOs : Inherits List(Of ESRecord)
    End Class
    Public Class cESBanners : Inherits List(Of ESRecord)
    End Class
    Public Class cRuleCadWriters : Inherits List(Of ESRecord)
    End Class
    Public Class cESDataSources : Inherits List(Of ESRecord)
    End Class
    Public Class ESStdClass : Inherits List(Of ESRecord)
    End Class
    Public Class ESWebApiClass : Inherits List(Of ESRecord)
    End Class
    Public Class ESViewClass : Inherits List(Of ESRecord)
    End Class

    Public Class CESType_FilterTable
    End Class

    Public Class CESType_FilterRtTable
    End Class

    Public Class CESType_FilterDropdown
        Public ClassId As Integer
        Public DesignerId As Integer
        Public NotMultiFlds As Boolean
        Public stdType As CESEnum_StdType
        Public StdTypeIsExcludeFilter As Boolean
        Public StdTypes As String = ""
        Public Name As String = ""
    End Class

    Public Class CESType_FilterWebApi
        Public ClassId As Integer
        Public DesignerId As String = "0"
    End Class

    Public Class CESType_FilterRule
        Public Ids As String = ""
        Public Names As String = ""
        Public Op As Integer
        Public rtIds As String = ""
        Public RuleType As Integer
        Public SuperRuleType As Integer
        Public wftId As Integer
        Public ContainDisabled As Boolean
    End Class

    Public Class CESType_FilterObj
        Public OpType As Integer
        Public ObjTypes As String = ""
        Public UserId As Integer
        Public rtClassId As Integer
    End Class

    Public Class CESType_DataFilterCondItem
        Public op As String
        Public TName As String
        Public FName As String
        Public v As String
        Public v1 As String
        Public DateValueType As CesEnum_FilterDateType
        Public BaseType As CESEnum_BaseType
        Public LeftBracket As String
        Public RightBracket As String
        Public Logic As String
    End Class

    Public Class CESType_DataFilterCond
        Public CondList As New List(Of CESType_DataFilterCondItem)
    End Class

    ''' <summary>What every repository shares: the connection to the data file and the error state.</summary>
    Public Class ESRepo
        Public ErrNumber As Integer
        Public ErrDescription As String = ""
        Private m_oConn As CESTypeConnState
        Private m_oDoc As XmlDocument

        Public Function Connect(ByVal connState As CESTypeConnState, ByVal connName As String, ByVal password As String) As Boolean
            m_oConn = connState
            m_oDoc = Open(connState.server)
            Return m_oDoc IsNot Nothing
        End Function

        Public Function ConnectLocal(ByVal db As String, ByVal password As String) As Boolean
            m_oDoc = Open(db)
            Return m_oDoc IsNot Nothing
        End Function

        Protected Function Open(ByVal file As String) As XmlDocument
            Try
                Dim doc As New XmlDocument()
                doc.Load(file)
                Return doc
            Catch ex As Exception
                ErrNumber = ex.HResult
                ErrDescription = ex.Message
                Return Nothing
            End Try
        End Function

        Protected ReadOnly Property UserId As Integer
            Get
                Return If(m_oConn Is Nothing, 0, m_oConn.loginInfo.userId)
            End Get
        End Property

        ''' <summary>The records of one kind that match; Nothing when the data cannot be read.</summary>
        Protected Function Find(Of T As {ESRecord, New}, L As {List(Of T), New})(ByVal kind As String, ByVal match As Func(Of T, Boolean), Optional ByVal local As Boolean = False, Optional ByVal doc As XmlDocument = Nothing) As L
            If doc Is Nothing Then doc = If(local AndAlso m_oConn IsNot Nothing, Open(m_oConn.db), m_oDoc)
            If doc Is Nothing Then Return Nothing
            Dim ret As New L
            For Each node As XmlElement In doc.DocumentElement.SelectNodes(kind)
                Dim rec As New T With {.Node = node}
                If match Is Nothing OrElse match(rec) Then ret.Add(rec)
            Next
            Return ret
        End Function

        ''' <summary>The first matching record; Nothing, with the error set, when there is none.</summary>
        Protected Function FindOne(Of T As {ESRecord, New})(ByVal kind As String, ByVal key As Object, ByVal match As Func(Of T, Boolean)) As T
            Dim found As List(Of T) = Find(Of T, List(Of T))(kind, match)
            If found Is Nothing Then Return Nothing
            If found.Count = 0 Then
                ErrNumber = 1
                ErrDescription = kind & " not found: " & CStr(key)
                Return Nothing
            End If
            Return found(0)
        End Function

        ''' <summary>True when list is empty or holds value as one of its comma-separated items.</summary>
        Protected Shared Function InList(ByVal value As Object, ByVal list As String) As Boolean
            Return String.IsNullOrEmpty(list) OrElse ("," & list & ",").Contains("," & CStr(value) & ",")
        End Function

        Protected Shared Function Under(ByVal path As String, ByVal root As String) As Boolean
            Return String.IsNullOrEmpty(root) OrElse path = root OrElse path.StartsWith(root & "\")
        End Function

        Protected Shared Function MatchRule(ByVal r As ESRecord, ByVal filter As CESType_FilterRule) As Boolean
            Return InList(r("id"), filter.Ids) AndAlso InList(r("name"), filter.Names) AndAlso InList(r("rtId"), filter.rtIds) AndAlso
                (filter.Op = 0 OrElse r.Int("op") = filter.Op) AndAlso (filter.RuleType = 0 OrElse r.Int("ruleType") = filter.RuleType) AndAlso
                (filter.SuperRuleType = 0 OrElse r.Int("superRuleType") = filter.SuperRuleType) AndAlso
                (filter.wftId = 0 OrElse r.Int("wftId") = filter.wftId) AndAlso (filter.ContainDisabled OrElse Not r.Flag("disabled"))
        End Function

        Protected Shared Function MatchStd(ByVal r As ESRecord, ByVal filter As CESType_FilterDropdown) As Boolean
            Return (filter.ClassId = 0 OrElse r.Int("classId") = filter.ClassId) AndAlso
                (filter.DesignerId = 0 OrElse r.Int("designerId") = filter.DesignerId)
        End Function
    End Class

    Public Class ESDeptRepo : Inherits ESRepo
        Public Function GetOne(ByVal path As String, ByVal withUsers As Boolean) As ESDept
            Return FindOne(Of ESDept)("dept", path, Function(r) r("path") = path)
        End Function
        Public Function GetOne(ByVal id As Integer, ByVal withUsers As Boolean) As ESDept
            Return FindOne(Of ESDept)("dept", id, Function(r) r.Id = id)
        End Function
        Public Function GetList(ByVal parentId As Integer, ByVal path As String) As ESDepts
            Return Find(Of ESDept, ESDepts)("dept", Function(r) (parentId = -1 OrElse r.Int("parentId") = parentId) AndAlso Under(r("path"), path))
        End Function
        Public Function GetList(ByVal path As String) As ESDepts
            Return GetList(-1, path)
        End Function
    End Class

    Public Class ESRoleRepo : Inherits ESRepo
        Public Function GetList(ByVal builtInOnly As Boolean, ByVal cond As String, ByVal outerOnly As Boolean, ByVal withGroups As Boolean) As ESRoles
            Return Find(Of ESRole, ESRoles)("role", Function(r) (Not builtInOnly OrElse r.BuiltIn) AndAlso r.Name.Contains(cond) AndAlso (Not outerOnly OrElse r.Flag("isOuter")))
        End Function
        Public Function GetList(ByVal path As String) As ESRoles
            Return Find(Of ESRole, ESRoles)("role", Function(r) Under(r("path"), path))
        End Function
        Public Function GetOne(ByVal id As Integer, ByVal withUsers As Boolean) As ESRole
            Return FindOne(Of ESRole)("role", id, Function(r) r.Id = id)
        End Function
    End Class

    Public Class ESRoleGroupRepo : Inherits ESRepo
        Public Function GetList() As ESRoleGroups
            Return Find(Of ESRecord, ESRoleGroups)("roleGroup", Nothing)
        End Function
    End Class

    Public Class ESRoleClassRepo : Inherits ESRepo
        Public Function GetList() As ESRoleClasses
            Return Find(Of ESRecord, ESRoleClasses)("roleClass", Nothing)
        End Function
    End Class

    Public Class ESUserRepo : Inherits ESRepo
        ''' <summary>The active designers of the given user's organisation.</summary>
        Public Function GetAllDesigner(ByVal userId As Integer, ByVal deptId As Integer, ByVal orgId As Integer) As ESUsers
            Return Find(Of ESUser, ESUsers)("user", Function(r) r.Flag("designer") AndAlso Not r.Flag("disabled") AndAlso (orgId = 0 OrElse r.OrgId = orgId))
        End Function
        Public Function GetList(ByVal cond As String, ByVal deptId As Integer, ByVal roleId As Integer, ByVal path As String, ByVal stdRoleIsBuiltIn As Boolean,
                                ByVal me_ As String, ByVal rteIsOuter As Boolean, ByVal order As Integer, ByVal withDisabled As Boolean, ByVal bUseNewMethod As Boolean) As ESUsers
            Return Find(Of ESUser, ESUsers)("user", Function(r) r.Name.Contains(cond) AndAlso (deptId = 0 OrElse r.DeptId = deptId) AndAlso
                (roleId = -1 OrElse InList(roleId, r("roleIds")) AndAlso r("roleIds") <> "") AndAlso Under(r("deptPath"), path) AndAlso
                (Not rteIsOuter OrElse r.Flag("isOuter")) AndAlso (withDisabled OrElse Not r.Flag("disabled")))
        End Function
        Public Function GetOne(ByVal id As Integer, ByVal name As String, ByVal withDept As Boolean, ByVal withRoles As Boolean, ByVal withOrg As Boolean, ByVal withDisabled As Boolean, ByVal password As String) As ESUser
            Return FindOne(Of ESUser)("user", id, Function(r) r.Id = id)
        End Function
    End Class

    Public Class ESDataDomainRepo : Inherits ESRepo
        Public Function GetAll(ByVal cond As String) As ESDataDomains
            Return Find(Of ESRecord, ESDataDomains)("dataDomain", Function(r) r.Name.Contains(cond))
        End Function
    End Class

    Public Class ESDBFieldRepo : Inherits ESRepo
        Public Function GetAllSimple(ByVal tableId As Integer) As ESDBFields
            Return Find(Of ESRecord, ESDBFields)("dbField", Function(r) r.Int("tableId") = tableId)
        End Function
    End Class

    Public Class ESDBTableRepo : Inherits ESRepo
        Private Function ForDesigner(ByVal userId As Integer, ByVal use As String) As ESDBTables
            Return Find(Of ESRecord, ESDBTables)("dbTable", Function(r) r.Flag(use) AndAlso (userId = 0 OrElse r.Int("designerId") = userId))
        End Function
        Public Function GetAllForDesigner_Qry(ByVal userId As Integer, ByVal withViews As Boolean) As ESDBTables
            Return ForDesigner(userId, "qry")
        End Function
        Public Function GetAllForDesigner_Write(ByVal userId As Integer, ByVal withViews As Boolean) As ESDBTables
            Return ForDesigner(userId, "write")
        End Function
        Public Function GetAllForDesigner_Map(ByVal userId As Integer, ByVal withViews As Boolean) As ESDBTables
            Return ForDesigner(userId, "map")
        End Function
        ''' <summary>Whether a table of that name exists.</summary>
        Public Function CheckDtExist(ByVal name As String) As Boolean
            Dim found As ESDBTables = Find(Of ESRecord, ESDBTables)("dbTable", Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
            Return found IsNot Nothing AndAlso found.Count > 0
        End Function
        Public Function GetAll(ByVal filter As CESType_FilterTable, ByVal bAddAllColumns As Boolean, ByVal bEvenHiddenTable As Boolean) As ESDBTables
            Return Find(Of ESRecord, ESDBTables)("dbTable", Function(r) bEvenHiddenTable OrElse Not r.Flag("hidden"))
        End Function
        ''' <summary>An open query reaches one linked data source, so every table must come from the same one.</summary>
        Public Function CheckCanUseOpenquery(ByVal tables As ESDBTables) As Boolean
            If tables Is Nothing OrElse tables.Count = 0 OrElse tables(0)("dataSource") = "" Then Return False
            Return tables.TrueForAll(Function(t) t("dataSource") = tables(0)("dataSource"))
        End Function
        Public Function GetAllFromXml(ByVal path As String, ByVal password As String, ByVal bAddAllColumns As Boolean) As ESDBTables
            Dim doc As XmlDocument = Open(path)
            If doc Is Nothing Then Return Nothing
            Return Find(Of ESRecord, ESDBTables)("dbTable", Nothing, False, doc)
        End Function
    End Class

    Public Class ESStdDropdownRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterDropdown, ByVal withItems As Boolean) As ESStdDropdowns
            Return Find(Of ESRecord, ESStdDropdowns)("stdDropdown", Function(r) MatchStd(r, filter))
        End Function
    End Class

    Public Class ESStdFormControlRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterDropdown, ByVal withItems As Boolean) As ESStdFormControls
            Return Find(Of ESRecord, ESStdFormControls)("stdFormControl", Function(r) MatchStd(r, filter))
        End Function
    End Class

    Public Class ESStdListRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterDropdown, ByVal withItems As Boolean, ByVal withFields As Boolean) As ESStdLists
            Return Find(Of ESRecord, ESStdLists)("stdList", Function(r) MatchStd(r, filter))
        End Function
    End Class

    Public Class ESWebApiRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterWebApi, ByVal withParams As Boolean) As ESWebApis
            Return Find(Of ESRecord, ESWebApis)("webApi", Function(r) (filter.ClassId = 0 OrElse r.Int("classId") = filter.ClassId) AndAlso
                (filter.DesignerId = "0" OrElse r("designerId") = filter.DesignerId))
        End Function
    End Class

    Public Class ESStdTreeRepo : Inherits ESRepo
        ''' <summary>With bCheckUserAuthority, only the trees whose userIds hold the signed-in user (or are empty).</summary>
        Public Function GetAll(ByVal filter As CESType_FilterDropdown, ByVal bCheckUserAuthority As Boolean, ByVal withLevels As Boolean) As ESStdTrees
            Return Find(Of ESStdTree, ESStdTrees)("stdTree", Function(r) MatchStd(r, filter) AndAlso (Not filter.NotMultiFlds OrElse Not r.Flag("multiFlds")) AndAlso
                (Not bCheckUserAuthority OrElse InList(UserId, r("userIds"))))
        End Function
        Public Function GetOne(ByVal id As Integer) As ESStdTree
            Return FindOne(Of ESStdTree)("stdTree", id, Function(r) r.Id = id)
        End Function
        Public Function GetOne(ByVal treeIds As String) As ESStdTree
            Return FindOne(Of ESStdTree)("stdTree", treeIds, Function(r) treeIds <> "" AndAlso InList(r.Id, treeIds))
        End Function
    End Class

    Public Class ESFillStdRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterDropdown) As ESFillStds
            Return Find(Of ESRecord, ESFillStds)("fillStd", Function(r) (filter.stdType = 0 OrElse (r.Int("stdType") = filter.stdType) <> filter.StdTypeIsExcludeFilter) AndAlso
                (filter.DesignerId = 0 OrElse r.Int("designerId") = filter.DesignerId) AndAlso InList(r("stdType"), filter.StdTypes) AndAlso r.Name.Contains(filter.Name))
        End Function
    End Class

    Public Class ESStd2dBarCodeRepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterDropdown) As ESStd2dBarCodes
            Return Find(Of ESRecord, ESStd2dBarCodes)("std2dBarCode", Function(r) MatchStd(r, filter))
        End Function
    End Class

    ''' <summary>The rule loaders: by ids (from the server, or from the local database) or by filter.</summary>
    Public Class cRuleRepo(Of L As {List(Of ESRecord), New})
        Inherits ESRepo
        Private ReadOnly m_sKind As String

        Protected Sub New(ByVal kind As String)
            m_sKind = kind
        End Sub

        Public Function GetList(ByVal ruleIds As String, ByVal isLoadFromLocal As Boolean) As L
            Return Find(Of ESRecord, L)(m_sKind, Function(r) InList(r("id"), ruleIds), isLoadFromLocal)
        End Function
        Public Function GetList(ByVal filter As CESType_FilterRule) As L
            Return Find(Of ESRecord, L)(m_sKind, Function(r) MatchRule(r, filter))
        End Function
        Public Function GetAll(ByVal filter As CESType_FilterRule) As L
            Return GetList(filter)
        End Function
    End Class

    Public Class cRuleQryRepo : Inherits cRuleRepo(Of cRuleQrys)
        Public Sub New()
            MyBase.New("ruleQry")
        End Sub
    End Class
    Public Class cRuleInsDTRepo : Inherits cRuleRepo(Of cRuleInsDTs)
        Public Sub New()
            MyBase.New("ruleInsDT")
        End Sub
    End Class
    Public Class cRuleUpdRepo : Inherits cRuleRepo(Of cRuleUpds)
        Public Sub New()
            MyBase.New("ruleUpd")
        End Sub
    End Class
    Public Class cRuleDelDetailRepo : Inherits cRuleRepo(Of cRuleDelDetails)
        Public Sub New()
            MyBase.New("ruleDelDetail")
        End Sub
    End Class
    Public Class cRuleInsDetailRepo : Inherits cRuleRepo(Of cRuleInsDetails)
        Public Sub New()
            MyBase.New("ruleInsDetail")
        End Sub
    End Class
    Public Class cRuleNewCaseRepo : Inherits cRuleRepo(Of cRuleNewCases)
        Public Sub New()
            MyBase.New("ruleNewCase")
        End Sub
    End Class
    Public Class cRuleDelCaseRepo : Inherits cRuleRepo(Of cRuleDelCases)
        Public Sub New()
            MyBase.New("ruleDelCase")
        End Sub
    End Class
    Public Class cRuleNewWordRepo : Inherits cRuleRepo(Of cRuleNewWords)
        Public Sub New()
            MyBase.New("ruleNewWord")
        End Sub
    End Class
    Public Class cRuleWebApiWriterRepo : Inherits cRuleRepo(Of cRuleWebApiWriters)
        Public Sub New()
            MyBase.New("ruleWebApiWriter")
        End Sub
    End Class
    Public Class cRuleWebApiReaderRepo : Inherits cRuleRepo(Of cRuleWebApiReaders)
        Public Sub New()
            MyBase.New("ruleWebApiReader")
        End Sub
    End Class
    Public Class cRuleProceduresRepo : Inherits cRuleRepo(Of cRuleProcedures)
        Public Sub New()
            MyBase.New("ruleProcedure")
        End Sub
    End Class
    Public Class cRuleBaseRepo : Inherits cRuleRepo(Of cRules)
        Public Sub New()
            MyBase.New("rule")
        End Sub
    End Class

    Public Class cRuleCadWriterRepo : Inherits ESRepo
        Public Function GetAll(ByVal docType As CESEnum_CaxDocType) As cRuleCadWriters
            Return Find(Of ESRecord, cRuleCadWriters)("ruleCadWriter", Function(r) r.Int("docType") = docType)
        End Function
    End Class

    Public Class ESRtTableRepo : Inherits ESRepo
        Public Function GetAll(ByVal rtIds As String, ByVal withFields As Boolean, ByVal withRules As Boolean, ByVal withLinks As Boolean, ByVal isLocal As Boolean) As ESRtTables
            Return Find(Of ESRecord, ESRtTables)("rtTable", Function(r) InList(r("id"), rtIds))
        End Function
        Public Function GetAll(ByVal filter As CESType_FilterRtTable, ByVal withFields As Boolean, ByVal withRules As Boolean, ByVal withLinks As Boolean) As ESRtTables
            Return Find(Of ESRecord, ESRtTables)("rtTable", Nothing)
        End Function
    End Class

    Public Class ESTmpWordRepo : Inherits ESRepo
        Public Function GetAll() As ESTmpWords
            Return Find(Of ESRecord, ESTmpWords)("tmpWord", Nothing)
        End Function
    End Class

    Public Class cTmpRepo : Inherits ESRepo
        Public Function GetAllForDesigner(ByVal userId As Integer, ByVal isForHand As Boolean, ByVal isForAuto As Boolean, ByVal isForSnapshot As Boolean,
                                          ByVal includeCompletedTemporary As Boolean, ByVal includeNotVerified As Boolean, ByVal includeDraft As Boolean) As cTmps
            Return Find(Of cTmp, cTmps)("tmp", Function(r) (userId = 0 OrElse r.Int("designerId") = userId) AndAlso
                (Not isForHand OrElse r.Flag("hand")) AndAlso (Not isForAuto OrElse r.Flag("auto")) AndAlso (Not isForSnapshot OrElse r.Flag("snapshot")) AndAlso
                (includeCompletedTemporary OrElse Not r.Flag("temporary")) AndAlso (includeNotVerified OrElse Not r.Flag("notVerified")) AndAlso
                (includeDraft OrElse Not r.Flag("draft")))
        End Function
        Public Function GetAll_WithWorkflow() As cTmps
            Return Find(Of cTmp, cTmps)("tmp", Function(r) r.Int("wftId") <> 0)
        End Function
        Public Function GetAll_WithoutWorkflow() As cTmps
            Return Find(Of cTmp, cTmps)("tmp", Function(r) r.Int("wftId") = 0)
        End Function
        ''' <summary>isHand: 0 any template, 1 the hand-filled ones, 2 the others.</summary>
        Public Function GetAll(ByVal cond As String, ByVal isHand As Integer, ByVal order As String) As cTmps
            Return Find(Of cTmp, cTmps)("tmp", Function(r) r.Name.Contains(cond) AndAlso (isHand = 0 OrElse r.Flag("hand") = (isHand = 1)))
        End Function
        Public Function GetAll(ByVal userId As Integer, ByVal classId As Integer, ByVal complete As Boolean, ByVal withWorkflow As Boolean, ByVal withDraft As Boolean) As cTmps
            Return Find(Of cTmp, cTmps)("tmp", Function(r) (userId = 0 OrElse r.Int("designerId") = userId) AndAlso
                (classId = 0 OrElse r.Int("classId") = classId) AndAlso (Not complete OrElse r.Flag("complete")))
        End Function
        Public Function GetOne(ByVal key As String, ByVal keyName As CESEnum_KeyName, ByVal withSheets As Boolean, ByVal withRules As Boolean) As cTmp
            Return FindOne(Of cTmp)("tmp", key, Function(r) r(keyName.ToString()) = key)
        End Function
    End Class

    Public Class ESTmpClassRepo : Inherits ESRepo
        Public Function GetAll(ByVal parentId As Integer) As ESTmpClasss
            Return Find(Of ESRecord, ESTmpClasss)("tmpClass", Function(r) parentId = 0 OrElse r.Int("parentId") = parentId)
        End Function
        ''' <summary>The classes the user may see: those whose userIds hold the user, or are empty.</summary>
        Public Function GetTree(ByVal userId As Integer, ByVal withTmps As Boolean) As ESTmpClasss
            Return Find(Of ESRecord, ESTmpClasss)("tmpClass", Function(r) InList(userId, r("userIds")))
        End Function
    End Class

    Public Class cMenuRepo : Inherits ESRepo
        Public Function GetAllOfDesigner(ByVal userId As Integer, ByVal includeRpt As Boolean, ByVal includeDev As Boolean, ByVal includeAdvance As Boolean) As cMenus
            Return Find(Of ESRecord, cMenus)("menu", Function(r) (userId = 0 OrElse r.Int("designerId") = userId) AndAlso
                (includeRpt OrElse r("kind") <> "rpt") AndAlso (includeDev OrElse r("kind") <> "dev") AndAlso (includeAdvance OrElse r("kind") <> "advance"))
        End Function
    End Class

    Public Class cBORepo : Inherits ESRepo
        Public Function GetAll(ByVal filter As CESType_FilterObj) As cBOs
            Return Find(Of ESRecord, cBOs)("bo", Function(r) (filter.OpType = 0 OrElse r.Int("opType") = filter.OpType) AndAlso
                InList(r("objType"), filter.ObjTypes) AndAlso (filter.rtClassId = 0 OrElse r.Int("rtClassId") = filter.rtClassId))
        End Function
        Public Function GetAllForDesigner(ByVal filter As CESType_FilterObj) As cBOs
            Dim all As cBOs = GetAll(filter)
            If all IsNot Nothing AndAlso filter.UserId <> 0 Then all.RemoveAll(Function(r) r.Int("designerId") <> filter.UserId)
            Return all
        End Function
    End Class

    Public Class ESGlobalSafeRepo : Inherits ESRepo
        Public Function GetAclRule() As CESType_AclRule
            Return FindOne(Of CESType_AclRule)("aclRule", "", Nothing)
        End Function
        Public Function GetLoginRule() As CESType_LoginRule
            Return FindOne(Of CESType_LoginRule)("loginRule", "", Nothing)
        End Function
    End Class

    Public Class cESBannerRepo : Inherits ESRepo
        ''' <summary>The banners by start time, newest first; top limits their number (0: all).</summary>
        Public Function GetAll(ByVal top As Integer, ByVal size As Integer) As cESBanners
            Dim banners As cESBanners = Find(Of ESRecord, cESBanners)("banner", Nothing)
            If banners Is Nothing Then Return Nothing
            banners.Sort(Function(a, b) String.CompareOrdinal(b("startTime"), a("startTime")))
            If top > 0 AndAlso banners.Count > top Then banners.RemoveRange(top, banners.Count - top)
            Return banners
        End Function
    End Class

    Public Class ESDataSourceRepo : Inherits ESRepo
        Public Function GetAll() As cESDataSources
            Return Find(Of ESRecord, cESDataSources)("dataSource", Nothing)
        End Function
    End Class

    Public Class ESStdClassRepo : Inherits ESRepo
        Public Function GetAll(ByVal stdType As CESEnum_StdType) As ESStdClass
            Return Find(Of ESRecord, ESStdClass)("stdClass", Function(r) stdType = 0 OrElse r.Int("stdType") = stdType)
        End Function
        Public Function GetAll(ByVal path As String) As ESStdClass
            Return Find(Of ESRecord, ESStdClass)("stdClass", Function(r) Under(r("path"), path))
        End Function
    End Class

    Public Class ESWebApiClassRepo : Inherits ESRepo
        Public Function GetAll() As ESWebApiClass
            Return Find(Of ESRecord, ESWebApiClass)("webApiClass", Nothing)
        End Function
    End Class

    Public Class ESViewClassRepo : Inherits ESRepo
        Public Function GetAll() As ESViewClass
            Return Find(Of ESRecord, ESViewClass)("viewClass", Nothing)
        End Function
    End Class

    Public Class ESSheetPropRepo : Inherits ESRepo
        ''' <summary>The template's own watermark, else the one of its class path; Nothing when neither has one.</summary>
        Public Function GetWaterMarking(ByVal classPath As String, ByVal templateId As Integer) As ESWaterMarking
            Dim marks As List(Of ESWaterMarking) = Find(Of ESWaterMarking, List(Of ESWaterMarking))("waterMarking", Nothing)
            If marks Is Nothing Then Return Nothing
            Return If(marks.Find(Function(m) m.Int("tmpId") = templateId AndAlso templateId <> 0),
                      marks.Find(Function(m) m("classPath") <> "" AndAlso Under(classPath, m("classPath"))))
        End Function
    End Class

    Public Class cTmpOpGroupRepo : Inherits ESRepo
        Public Function GetAll(ByVal ruleIds As String, ByVal opType As Integer) As List(Of cTmpOpGroup)
            Return Find(Of cTmpOpGroup, List(Of cTmpOpGroup))("tmpOpGroup", Function(r) InList(r("ruleId"), ruleIds) AndAlso (opType = 0 OrElse r.Int("opType") = opType))
        End Function
    End Class

    ''' <summary>The session's questions to the server.</summary>
    Public Class ClientSessionManager
        Private ReadOnly m_oConn As CESTypeConnState

        Public Sub New(ByVal connState As CESTypeConnState)
            m_oConn = connState
        End Sub

        ''' <summary>The server's saveForm record for that form and version says whether the new form is used.</summary>
        Public Function UseNewVersionOfSaveForm(ByVal formName As String, ByVal formVersion As Integer, ByRef errMsg As String) As Boolean
            Dim repo As New SaveFormRepo()
            repo.Connect(m_oConn, "", "")
            Dim form As ESRecord = repo.GetOne(formName, formVersion)
            errMsg = If(form Is Nothing, repo.ErrDescription, "")
            Return form IsNot Nothing AndAlso form.Flag("useNew")
        End Function

        Private Class SaveFormRepo : Inherits ESRepo
            Public Function GetOne(ByVal formName As String, ByVal formVersion As Integer) As ESRecord
                Return FindOne(Of ESRecord)("saveForm", formName, Function(r) r.Name = formName AndAlso r.Int("version") = formVersion)
            End Function
        End Class
    End Class
End Namespace
