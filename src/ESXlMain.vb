''' <summary>
''' The add-in's work on the Excel application it was loaded into.
''' </summary>
Public Class ESXlMain
    Friend ReadOnly Application As Object

    Public Sub New(ByVal application As Object)
        Me.Application = application
    End Sub

    ''' <summary>
    ''' Lets the user pick a range, starting from locationName; a cancel leaves locationName as it was.
    ''' </summary>
    Public Sub OpenCellSelector(ByRef locationName As String)
        Dim picked As Object = Application.InputBox(Prompt:=ResourceExternal.LoadResString("R28873"), [Default]:=locationName, Type:=8)
        If TypeOf picked Is Boolean Then Return
        locationName = picked.Address
    End Sub

    ''' <summary>
    ''' Signs the session in again with SharedState.ConnState: the current user, the ACL rule and the
    ''' session manager. A failure is shown to the user.
    ''' </summary>
    Public Shared Sub ReLogin()
        Try
            Dim userRepo As New ESUserRepo()
            userRepo.Connect(ConnState, "", "")
            Dim user As ESUser = userRepo.GetOne(ConnState.loginInfo.userId, Nothing, False, False, False, False, Nothing)
            If user Is Nothing Then Throw New Exception(userRepo.ErrDescription)
            Dim safe As New ESGlobalSafeRepo()
            safe.Connect(ConnState, "", "")
            Dim acl As CESType_AclRule = safe.GetAclRule()
            If acl Is Nothing Then Throw New Exception(safe.ErrDescription)
            CurrentUser = user
            AclRule = acl
            Manager = New ClientSessionManager(ConnState)
        Catch ex As Exception
            ErrorControl.EchoMsg(ex.Message)
        End Try
    End Sub
End Class
