' Public globals shared across the add-in: connection state, access rule, user, options and main
' objects. Only ShareDocHelper is created where it is declared.
Imports ESFpCore

Module SharedState
    Public ConnState As CESTypeConnState
    Public AclRule As CESType_AclRule
    Public CurrentUser As ESUser

    Public Home As ESHome
    Public XlMain As ESClient10.ESXlMain
    Public Manager As ClientSessionManager
    Public UserOption As CESType_UserOption
    Public Text As String '默认报表名
    Public [Operator] As ESClient10.xlOperator
    Public ShareDocHelper As New ESClient10.ESShareDocHelper
End Module
