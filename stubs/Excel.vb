' Stand-in for Excel, the host that loads the add-in: the application (ProgId Excel.Application)
' with what the add-in calls on it, and a ribbon object that records what it is asked.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Core

Namespace Excel
    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Version As String = "16.0"
        Public Property Interactive As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public ReadOnly Property ActiveSheet As New Worksheet
        ''' <summary>What the user picks in the next range box: an address, "" to take the default, Nothing to cancel.</summary>
        Public Property UserPick As String
        Public ReadOnly Property SentKeys As New List(Of String)

        ''' <summary>Asks the user for a range (Type 8): the picked Range, or False when cancelled.</summary>
        Public Function InputBox(ByVal Prompt As String, Optional ByVal Title As Object = Nothing, Optional ByVal [Default] As Object = Nothing,
                                 Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing, Optional ByVal HelpFile As Object = Nothing,
                                 Optional ByVal HelpContextID As Object = Nothing, Optional ByVal Type As Object = Nothing) As Object
            If UserPick Is Nothing Then Return False
            Return New Range(If(UserPick = "", CStr([Default]), UserPick))
        End Function

        Public Sub SendKeys(ByVal Keys As Object, Optional ByVal Wait As Object = Nothing)
            SentKeys.Add(CStr(Keys))
        End Sub
    End Class

    Public Class Range
        Public ReadOnly Property Address As String

        Public Sub New(ByVal location As String)
            Address = Regex.Replace(location.Substring(location.IndexOf("!"c) + 1).Replace("$", ""), "([A-Za-z]+)([0-9]+)", "$$$1$$$2").ToUpper()
        End Sub
    End Class

    Public Class Worksheet
        Public ReadOnly Property PageSetup As New PageSetup
    End Class

    Public Class PageSetup
        ''' <summary>The paper sizes the sheet's printer takes.</summary>
        Public ReadOnly Property PrinterPaperSizes As New List(Of Integer) From {1, 9}
        Private m_iPaperSize As Integer = 9

        Public Property PaperSize As Integer
            Get
                Return m_iPaperSize
            End Get
            Set(ByVal value As Integer)
                If Not PrinterPaperSizes.Contains(value) Then Throw New COMException("Unable to set the PaperSize property of the PageSetup class")
                m_iPaperSize = value
            End Set
        End Property
    End Class

    ''' <summary>The ribbon that Excel hands to the add-in's onLoad; it records every call.</summary>
    Public Class Ribbon
        Implements IRibbonUI
        Public ReadOnly Property Calls As New List(Of String)

        Public Sub Invalidate() Implements IRibbonUI.Invalidate
            Calls.Add("Invalidate()")
        End Sub

        Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
            Calls.Add("InvalidateControl(" & ControlID & ")")
        End Sub

        Public Sub InvalidateControlMso(ByVal ControlID As String)
            Calls.Add("InvalidateControlMso(" & ControlID & ")")
        End Sub

        Public Sub ActivateTab(ByVal ControlID As String)
            Calls.Add("ActivateTab(" & ControlID & ")")
        End Sub
    End Class

    ''' <summary>The control that Excel hands to the add-in's ribbon callbacks.</summary>
    Public Class RibbonControl
        Implements IRibbonControl
        Public ReadOnly Property Id As String Implements IRibbonControl.Id

        Public Sub New(ByVal controlId As String)
            Id = controlId
        End Sub
    End Class
End Namespace
