' Reads localized strings from the assembly's embedded ".res" resource set for the current
' thread's UI culture. The caller's default is returned when the name is empty or the lookup gives
' nothing. IsEn judges the language by one resource's prefix.
Imports System.Globalization, System.Resources, System.Threading

''' <summary>
''' 外部资源控制
''' </summary>
Public Class ResourceExternal
    Private Shared m_oRm As ResourceManager = New ResourceManager(GetType(ResourceExternal).Namespace & ".res", GetType(ResourceExternal).Assembly)

    ''' <summary>
    ''' 指定资源ID,取字符串信息
    ''' </summary>
    Friend Shared Function LoadResString(ByVal name As String) As String
        LoadResString = LoadResString(name, "")
    End Function
    ''' <summary>
    ''' 按资源号取字符串
    ''' </summary>
    Friend Shared Function LoadResString(ByVal name As String, ByVal defaultText As String) As String
        If name = "" Then Return defaultText
        Dim ci As CultureInfo = Thread.CurrentThread.CurrentUICulture
        LoadResString = m_oRm.GetString(name, ci)
        ' A missing key makes GetString return Nothing, and VB treats that as equal to "", so the
        ' default is used.
        If LoadResString = "" Then LoadResString = defaultText
        Return LoadResString
    End Function

    Friend Shared Function IsEn() As Boolean
        ' This is False only when R1000 starts with "zh" in any letter case. A missing R1000 gives
        ' "", so the result is True.
        Return Not (LoadResString("R1000").ToLower.StartsWith("zh"))
    End Function

    ''' <summary>
    ''' 资源管理中使用的图像用变量
    ''' </summary>
    Friend Enum CESEnum_ResImage
        CHECKEDLOCK
        UNCHECKEDLOCK
    End Enum
End Class
