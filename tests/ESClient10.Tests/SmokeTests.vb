Imports System.Configuration
Public Class SmokeTests
    <Fact>
    Public Sub Smoke()
        Assert.Equal("1", ConfigurationManager.AppSettings("ApplyOldImage"))
        Dim bmp As Object = ESClient10.ClientResources.ResourceManager.GetObject("Help_16")
        Assert.IsType(Of System.Drawing.Bitmap)(bmp)
        Assert.Equal("Help", ESClient10.ResourceExternal.LoadResString("R28810"))
    End Sub
End Class
