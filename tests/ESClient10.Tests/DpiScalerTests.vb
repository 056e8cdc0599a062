Imports MetroFramework
Imports MetroFramework.Controls
Imports MetroFramework.Forms

''' <summary>Localized text, and the scaling and captions of the add-in's forms.</summary>
Public Class DpiScalerTests
    Private Class MyGrid
        Inherits DataGridView
    End Class

    <Fact>
    Public Sub ScaleForm_TranslatesTaggedCaptionsAndScalesForTheDpi()
        ' ScaleForm reads the shared UseDpi and DpiScale settings, so they are set before the form
        ' is built. These shared values carry over into later tests, which is why the tests run
        ' one at a time.
        DpiScaler.UseDpi = True
        DpiScaler.DpiScale = 1.5F
        ' Each control that has a Tag gets its Text replaced by the resource text for that tag.
        ' The button has no Tag, so it keeps "Keep". The group has no Text of its own, yet it
        ' still receives "Shortcuts" from its tag.
        Using form As New MetroForm With {.Tag = "28810", .Text = "frm"}
            Dim label As New Label With {.Tag = "28838", .Text = "lbl"}
            Dim button As New Button With {.Text = "Keep"}
            Dim group As New GroupBox With {.Tag = "28803"}
            group.Controls.Add(New MetroTextBox With {.FontSize = MetroTextBoxSize.Medium})
            Dim tabs As New TabControl
            Dim page As New TabPage With {.Tag = "28819", .Text = "page"}
            tabs.TabPages.Add(page)
            Dim strip As New ToolStrip
            ' A tagged tool strip button gets the same translated text on both its Text and its
            ' ToolTipText, as the second "New Template" in the expected list shows.
            Dim stripButton As New ToolStripButton With {.Tag = "28811", .Text = "btn"}
            strip.Items.Add(stripButton)
            ' The grid is a DataGridView subclass, and its row height is still scaled, as the
            ' later check on grid shows.
            Dim grid As New MyGrid
            form.Controls.AddRange({label, button, group, tabs, strip, grid})
            ' The tab height is captured before scaling so the expected value can be derived from
            ' it: at scale 1.5 a height of 20 would become CInt(30.0) = 30.
            Dim tabHeight As Integer = tabs.ItemSize.Height

            DpiScaler.ScaleForm(form)

            Assert.Equal({"Help", "Print", "Keep", "Shortcuts", "Table", "New Template", "New Template"},
                         {form.Text, label.Text, button.Text, group.Text, page.Text, stripButton.Text, stripButton.ToolTipText})
            Assert.Equal(34, grid.RowTemplate.Height)
            Assert.Equal(CInt(tabHeight * 1.5F), tabs.ItemSize.Height)
            ' At scale 1.5 the group's font ends at size 21 in pixel units rather than points.
            Assert.Equal(21.0F, group.Font.Size)
            Assert.Equal(Drawing.GraphicsUnit.Pixel, group.Font.Unit)

            ' Without DPI scaling only the captions change.
            DpiScaler.UseDpi = False
            ' This grid is added after the first pass, while UseDpi is off. Its row height must
            ' stay as created, so rows are scaled only when DPI scaling is on.
            Dim other As New MyGrid
            form.Controls.Add(other)
            Dim rowHeight As Integer = other.RowTemplate.Height
            ' The caption is reset to the raw text. With False as the second argument, the form's
            ' own tagged caption is not translated again and stays as set here.
            form.Text = "frm"
            DpiScaler.ScaleForm(form, False)
            Assert.Equal(rowHeight, other.RowTemplate.Height)
            Assert.Equal("frm", form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ResolveText_LooksNumbersUpAsResourceKeys()
        ' Numeric text is used as a resource key. An unknown key gives an empty string, while the
        ' OrDefault form returns the fallback for both an unknown key and an empty one.
        Assert.Equal("Help", DpiScaler.ResolveText("28810"))
        Assert.Equal("", DpiScaler.ResolveText("99999"))
        Assert.Equal("fallback", DpiScaler.ResolveTextOrDefault("99999", "fallback"))
        Assert.Equal("fallback", DpiScaler.ResolveTextOrDefault("", "fallback"))
        ' LoadResString takes its own key form, such as "R1000". Given an empty key, it returns
        ' its second argument.
        Assert.Equal("en", ResourceExternal.LoadResString("R1000"))
        Assert.True(ResourceExternal.IsEn())
        Assert.Equal("x", ResourceExternal.LoadResString("", "x"))
    End Sub

    <Fact>
    Public Sub FormatPlaceholders_FillsEachAtInTurn()
        ' Each "@" is filled in turn by the next argument wrapped in square brackets. Marks beyond
        ' the last argument stay as they are, and an "@" inside an argument is not refilled. Text
        ' without marks ignores the arguments, so "@ @ @" with 1 gives "[1] @ @".
        Assert.Equal("Row [3] of [10]", DpiScaler.FormatPlaceholders("Row @ of @", 3, 10))
        Assert.Equal("[1] @ @", DpiScaler.FormatPlaceholders("@ @ @", 1))
        Assert.Equal("[a@b] and [c]", DpiScaler.FormatPlaceholders("@ and @", "a@b", "c"))
        Assert.Equal("no marks", DpiScaler.FormatPlaceholders("no marks", 1))
    End Sub
End Class
