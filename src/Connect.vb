Imports System.Configuration
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Extensibility
Imports Microsoft.Office.Core

''' <summary>
''' The add-in class that Excel loads. OnConnection sets the add-in going; the rest are the ribbon's
''' callbacks named in CustomUI.xml.
''' </summary>
<ComVisible(True), ProgId("ESClient10.Connect")>
Public Class Connect
    Implements IDTExtensibility2, IRibbonExtensibility

    Private m_oEventCatch As EsXlUIEventCatch
    Private ReadOnly m_oCustomUi As New XmlDocument

    ''' <summary>
    ''' The settings come from the host's config file: ApplyOldImage, ServerData (the server's data),
    ''' LocalDb and UserId; relative paths are taken from the host's folder.
    ''' </summary>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array) Implements IDTExtensibility2.OnConnection
        Dim settings As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        g_bApplyMSO2010Format = Val(Application.Version) >= 14
        g_bApplyOldImage = settings("ApplyOldImage") = "1"
        XlMain = New ESXlMain(Application)
        [Operator] = New xlOperator(Application)
        CustomUIState.getUIState()
        m_oEventCatch = New EsXlUIEventCatch()

        Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
        ConnState = New CESTypeConnState()
        ConnState.server = Path.Combine(baseDir, settings("ServerData"))
        ConnState.db = Path.Combine(baseDir, settings("LocalDb"))
        ConnState.loginInfo.userId = Val(settings("UserId"))
        ESXlMain.ReLogin()
    End Sub

    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Dim sXml As String = RibbonXmlBuilder.GetCustomUiXml()
        m_oCustomUi.LoadXml(sXml)
        Return sXml
    End Function

    Public Sub onLoad(ByVal ribbon As IRibbonUI)
        RibbonInvalidator.SetRibbon(ribbon)
    End Sub

    Public Function getLabel(ByVal control As IRibbonControl) As String
        Select Case CType(CustomUIState.getNode(control.Id).ParentNode, XmlElement).GetAttribute("id")
            Case "Bar_2"
                Return CustomUIState.ShtLabel(control.Id)
            Case "Bar_3"
                Return CustomUIState.ShtRuleLabel(control.Id)
            Case "Bar_4"
                Return CustomUIState.ShtGrpLabel(control.Id)
        End Select
        Return CustomUIState.Label(control.Id)
    End Function

    Public Function getVisible(ByVal control As IRibbonControl) As Boolean
        Return CustomUIState.Visible(control.Id)
    End Function

    Public Function getContent(ByVal control As IRibbonControl) As String
        If control.Id = "TopMenu_" & CESEnum_TopMenu.Reports Then Return RibbonXmlBuilder.GetReportsMenuXml()
        Return RibbonXmlBuilder.GetDesignMenuXml()
    End Function

    ''' <summary>
    ''' In old-image mode the control's built-in image name stands in _imageMso.
    ''' </summary>
    Public Function getImage(ByVal control As IRibbonControl) As Bitmap
        Dim node As XmlElement = m_oCustomUi.SelectSingleNode("//*[@id='" & control.Id & "']")
        Return ClientResources.ResourceManager.GetObject(node.GetAttribute("_imageMso") & "_16")
    End Function
End Class
