' Walks a WinForms control tree to localize captions and adjust sizes for the screen's DPI. Each
' control's Tag is taken as a resource key, and its resolved text becomes the caption. ScaleForm
' handles the form itself and then passes each child to ScaleControl. ScaleControl recurses by
' control type through containers, strips, menus, tab pages and split panels. The scale factors
' are copied once from DpiHelper into shared fields. Callers set the UseFontScaling and
' UseFontRestore flags before ScaleForm runs, and these decide what happens to the form's font.
' Most members are reached through late binding on Object.
Imports MetroFramework
Imports MetroFramework.Controls
Imports MetroFramework.Forms

Friend Class DpiScaler
    Public Shared UseDpi As Boolean = DpiHelper.UseDpi
    Public Shared DpiScale As Single = DpiHelper.Dpi
    Public Shared DpiX As Single = DpiHelper.DpiX
    Public Shared DpiY As Single = DpiHelper.DpiY
    Public Shared UseFontScaling As Boolean = False
    Public Shared UseFontRestore As Boolean = False

    Private Sub New()
    End Sub

    ''' <summary>
    ''' With isFirst False, the font handling, the Tag caption and DpiHelper.GetDpi are all skipped,
    ''' and only the child controls are walked again. The cast to MetroForm means obj must be a
    ''' MetroForm when either font flag is set.
    ''' </summary>
    Public Shared Sub ScaleForm(ByVal obj As Object, Optional ByVal isFirst As Boolean = True)
        If isFirst Then
            If UseFontScaling Then
                Dim frm As MetroForm = CType(obj, MetroForm)
                If frm.Name = "frmDgn_FldStds" Then
                    frm.AutoScaleMode = AutoScaleMode.None
                    ' For frmDgn_FldStds, the font is first shrunk while AutoScaleMode is None, so
                    ' the layout is left alone. Font mode is then restored, so the next multiply
                    ' scales both the font and the layout. At DpiScale 1.5, a 9pt font goes 9 → 6
                    ' → 9.
                    frm.Font = New Font(frm.Font.Name, frm.Font.Size / DpiScale, frm.Font.Style, GraphicsUnit.Point)
                    frm.AutoScaleMode = AutoScaleMode.Font
                End If
                ' Every form, including frmDgn_FldStds, is enlarged here. At DpiScale 1.5, 9pt
                ' becomes 13.5pt.
                frm.Font = New Font(frm.Font.Name, frm.Font.Size * DpiScale, frm.Font.Style, GraphicsUnit.Point)
            ElseIf UseFontRestore Then
                Dim frm As MetroForm = CType(obj, MetroForm)
                If frm.Name = "frmDgn_FldStds" Then
                    frm.AutoScaleMode = AutoScaleMode.None
                    frm.Font = New Font(frm.Font.Name, frm.Font.Size / DpiScale, frm.Font.Style, GraphicsUnit.Point)
                    frm.AutoScaleMode = AutoScaleMode.Font
                    frm.Font = New Font(frm.Font.Name, frm.Font.Size * DpiScale, frm.Font.Style, GraphicsUnit.Point)
                End If
            End If
        End If
        Dim sText As String
        If isFirst AndAlso obj.tag IsNot Nothing Then
            sText = ResolveText(obj.tag.ToString())
            If sText <> "" Then
                obj.text = sText
            End If
        End If
        If isFirst Then
            DpiHelper.GetDpi(CType(obj, Control))
        End If
        For Each ctl As Control In obj.Controls
            ScaleControl(ctl)
        Next
    End Sub

    Friend Shared Sub ScaleControl(ByVal obj As Object)
        Dim ctl As Control
        Dim sText As String = ""
        If obj.tag IsNot Nothing Then
            sText = ResolveText(obj.tag.ToString())
        End If
        Dim sTypeName As String = obj.GetType().Name
        If TypeOf obj Is MetroTextBox Then
            Dim txt As MetroTextBox = CType(obj, MetroTextBox)
            ' This toggle runs only for Medium, single-line boxes. The box ends single-line, as it
            ' was before.
            If txt.FontSize = MetroTextBoxSize.Medium AndAlso Not txt.Multiline Then
                txt.Multiline = True
                txt.Multiline = False
            End If
        End If
        ' Grids and trees keep their children unvisited, and only their context menu is processed.
        ' The row settings apply only to a type named MyGrid. At DpiScale 1.25, the row height
        ' becomes 28.75, which converts to 29.
        If TypeOf obj Is TreeView OrElse TypeOf obj Is DataGridView OrElse sTypeName = "MyNewTree" Then
            If UseDpi AndAlso sTypeName = "MyGrid" Then
                obj.RowTemplate.Height = 23.0F * DpiScale
                obj.RowHeadersWidth = obj.RowHeadersWidth * DpiScale
            End If
            If obj.ContextMenuStrip IsNot Nothing Then
                ScaleControl(obj.ContextMenuStrip)
            End If
        ElseIf TypeOf obj Is UserControl Then
            If obj.ContextMenuStrip IsNot Nothing Then
                ScaleControl(obj.ContextMenuStrip)
            End If
            For Each ctl In obj.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is Label OrElse TypeOf obj Is Button OrElse TypeOf obj Is CheckBox OrElse TypeOf obj Is RadioButton OrElse TypeOf obj Is ToolStripLabel OrElse TypeOf obj Is ToolStripStatusLabel Then
            If sText <> "" Then
                obj.Text = sText
            End If
        ElseIf TypeOf obj Is MenuStrip OrElse TypeOf obj Is ToolStrip OrElse TypeOf obj Is ContextMenuStrip OrElse TypeOf obj Is StatusStrip Then
            ' Strip items are not Controls, so they are reached through Items. This handles
            ' context menus too, because ContextMenuStrip is a ToolStrip.
            For Each item As ToolStripItem In obj.Items
                ScaleControl(item)
            Next
        ElseIf TypeOf obj Is ToolStripMenuItem OrElse TypeOf obj Is ToolStripDropDownButton OrElse TypeOf obj Is ToolStripSplitButton Then
            If sText.Length > 0 Then
                obj.Text = sText
                obj.toolTipText = sText
            End If
            ' Sub-menus recurse to any depth, and each item's text is also copied to its tooltip.
            If obj.HasDropDownItems Then
                For Each subItem As ToolStripItem In obj.DropDownItems
                    ScaleControl(subItem)
                Next
            End If
        ElseIf TypeOf obj Is TabControl Then
            Dim tab As TabControl = CType(obj, TabControl)
            If UseDpi Then
                tab.ItemSize = New Size(tab.ItemSize.Width, CInt(tab.ItemSize.Height * DpiScale))
                ' Here the size is in pixels, not points. At DpiScale 1.5, the tab font is 18px.
                tab.Font = New Font("Microsoft YaHei", 12.0F * DpiScale, FontStyle.Regular, GraphicsUnit.Pixel)
            End If
            For Each page As TabPage In tab.TabPages
                ScaleControl(page)
            Next
        ElseIf TypeOf obj Is TabPage Then
            If sText.Length > 0 Then
                obj.Text = sText
                obj.toolTipText = sText
            End If
            For Each ctl In obj.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is ToolStripButton Then
            If sText.Length > 0 Then
                obj.Text = sText
                obj.toolTipText = sText
            End If
        ElseIf TypeOf obj Is GroupBox Then
            If UseDpi Then
                Dim grp As GroupBox = CType(obj, GroupBox)
                ' At DpiScale 1.5, the group box font is 21px.
                grp.Font = New Font("Microsoft YaHei", 14.0F * DpiScale, FontStyle.Regular, GraphicsUnit.Pixel)
            End If
            If sText.Length > 0 Then
                obj.Text = sText
            End If
            For Each ctl In obj.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is TableLayoutPanel OrElse TypeOf obj Is FlowLayoutPanel OrElse TypeOf obj Is Panel Then
            For Each ctl In obj.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is SplitContainer Then
            ' The split panels are walked directly, so SplitterPanel itself never reaches the type
            ' tests.
            For Each ctl In obj.panel1.controls
                ScaleControl(ctl)
            Next
            For Each ctl In obj.panel2.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is PictureBox Then
            For Each ctl In obj.controls
                ScaleControl(ctl)
            Next
        ElseIf TypeOf obj Is DateTimePicker OrElse TypeOf obj Is NumericUpDown Then
            If UseDpi Then
                ctl = CType(obj, Control)
                ' The font unit is kept but the style is forced to Regular, so bold or italic is
                ' dropped.
                ctl.Font = New Font(ctl.Font.Name, ctl.Font.Size * DpiScale, FontStyle.Regular, ctl.Font.Unit)
            End If
        End If
    End Sub

    Friend Shared Function ResolveText(ByVal sLan As String) As String
        Return ResolveTextOrDefault(sLan, "")
    End Function
    Private Shared Function ResolveTextById(ByVal iLan As Integer, Optional ByVal sDefT As String = "") As String
        ResolveTextById = ""
    End Function
    ''' <summary>
    ''' 取语言包信息，获取语言包信息
    ''' </summary>
    Friend Shared Function ResolveTextOrDefault(ByVal strLan As String, ByVal sDefT As String) As String
        ' An empty key returns the default without any lookup.
        If strLan = "" Then Return sDefT
        ResolveTextOrDefault = "" '当前语言不存在时，强制使用默认语言
        ' A numeric key such as "12" is tried as an id first. If that gives nothing, it is looked
        ' up in the resources as "R12".
        If IsNumeric(strLan) Then
            ResolveTextOrDefault = ResolveTextById(CInt(strLan), "")
            strLan = "R" & strLan
        End If
        If ResolveTextOrDefault = "" Then
            'ResourceManager不支持两位数开头的键值
            ResolveTextOrDefault = ESClient10.ResourceExternal.LoadResString(strLan, sDefT)
        End If
    End Function

    ''' <summary>
    ''' Each argument replaces the next "@" with its value in brackets. For example, "Row @ of @"
    ''' with (3, 10) gives "Row [3] of [10]". Extra arguments stop the loop, and extra "@" marks are
    ''' left in place. With no arguments, UBound is -1 and the text comes back unchanged.
    ''' </summary>
    Public Shared Function FormatPlaceholders(ByVal stext As String, ByVal ParamArray sparams() As Object) As String
        Dim sValue As String
        Dim lngIndex As Integer
        Dim lngIndexParams As Integer
        Dim ipos As Integer
        sValue = stext
        If IsArray(sparams) Then
            lngIndexParams = UBound(sparams)
            For lngIndex = 0 To lngIndexParams
                ' Each search starts after the last inserted value, so an "@" inside a value is
                ' kept as it is.
                ipos = InStr(ipos + 1, sValue, "@")
                If ipos > 0 Then
                    sValue = Mid(sValue, 1, ipos - 1) & "[" & sparams(lngIndex) & "]" & Mid(sValue, ipos + 1)
                    ' This moves ipos to the inserted "]". In the example, the first "@" at 5
                    ' moves ipos to 7, so the next search starts at 8 and finds the "@" at 12.
                    ipos += Len("[" & sparams(lngIndex) & "]") - 1
                Else
                    Exit For
                End If
            Next
        End If
        FormatPlaceholders = sValue
    End Function
End Class
