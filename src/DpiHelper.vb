''' <summary>
''' The screen's DPI. Dpi is the scale, 1 at 96 dpi.
''' </summary>
Friend Class DpiHelper
    Public Shared DpiX As Single
    Public Shared DpiY As Single
    Public Shared Dpi As Single
    Public Shared UseDpi As Boolean

    Shared Sub New()
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            SetDpi(g)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the control's own DPI and returns its scale.
    ''' </summary>
    Public Shared Function GetDpi(ByVal ctl As Control) As Single
        Using g As Graphics = ctl.CreateGraphics()
            SetDpi(g)
        End Using
        Return Dpi
    End Function

    Private Shared Sub SetDpi(ByVal g As Graphics)
        DpiX = g.DpiX
        DpiY = g.DpiY
        Dpi = DpiX / 96.0F
        UseDpi = (Dpi <> 1.0F)
    End Sub
End Class
