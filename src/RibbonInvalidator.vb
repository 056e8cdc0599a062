' Keeps the ribbon object passed to SetRibbon and turns refresh requests into calls on it,
' refreshing one custom control, one built-in control or the whole ribbon. Until SetRibbon runs,
' every method returns without doing anything.
Imports Microsoft.Office.Core
Imports System.Xml

Friend Class RibbonInvalidator
    Private Shared m_oRibbonUI As IRibbonUI

    '设置
    Friend Shared Sub SetRibbon(ByVal ribbonUI As IRibbonUI)
        m_oRibbonUI = ribbonUI
        ActivateRibbonTab()
    End Sub

    '激活tab_0
    Friend Shared Sub ActivateRibbonTab()
        If m_oRibbonUI Is Nothing Then
            Return
        End If

        ' ActivateTab and InvalidateControlMso are called late-bound through CObj, so they are
        ' resolved at run time. Without old images and outside the newer format, the tab is
        ' reached by sending a key sequence instead.
        If Not g_bApplyOldImage Then
            If m_oRibbonUI IsNot Nothing AndAlso g_bApplyMSO2010Format Then
                CObj(m_oRibbonUI).ActivateTab("tab_0")
            Else
                ScreenCaptureHelper.CallFunctionUi(ScreenCaptureHelper.ck.kActiveRibbonTab, "%S{F6}", Nothing)
            End If

        Else
            CObj(m_oRibbonUI).ActivateTab("tab_0")
        End If
    End Sub

    '刷新
    Friend Shared Sub InvalidateControl(ByVal sControlID As String)
        If m_oRibbonUI Is Nothing Then Exit Sub

        ' In the newer format, an id found by CustomUIState.getNode is refreshed with
        ' InvalidateControl, and any other id goes to InvalidateControlMso. An empty id or the
        ' older format refreshes everything.
        If g_bApplyMSO2010Format AndAlso Not String.IsNullOrEmpty(sControlID) Then
            Dim xmlNode As Xml.XmlElement
            xmlNode = CustomUIState.getNode(sControlID)
            If xmlNode IsNot Nothing Then
                '自定义按钮控件
                m_oRibbonUI.InvalidateControl(sControlID)
            Else
                'mso按钮
                CObj(m_oRibbonUI).InvalidateControlMso(sControlID)
            End If
        Else  '否则直接刷新
            m_oRibbonUI.Invalidate()
        End If
    End Sub

    '刷新
    Friend Shared Sub InvalidateControl(ByVal myNode As XmlElement)
        If m_oRibbonUI Is Nothing Then Exit Sub

        If g_bApplyMSO2010Format Then
            m_oRibbonUI.InvalidateControl(myNode.GetAttribute("id"))
        Else
            m_oRibbonUI.Invalidate()
        End If
    End Sub
End Class
