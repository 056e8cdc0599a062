' Stand-in for Office's add-in interfaces (Microsoft.Office.Core from office.dll, and
' Extensibility.IDTExtensibility2): the members that the add-in and its host call.
Namespace Microsoft.Office.Core
    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ByVal ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface
End Namespace

Namespace Extensibility
    Public Enum ext_ConnectMode
        ext_cm_Startup
    End Enum

    Public Interface IDTExtensibility2
        Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array)
    End Interface
End Namespace
