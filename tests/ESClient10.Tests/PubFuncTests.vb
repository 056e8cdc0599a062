Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

''' <summary>The file and list utilities in PubFunc.</summary>
Public Class PubFuncTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a uniquely named temp folder. xUnit calls Dispose after each test,
    ''' which deletes the folder and everything in it.
    ''' </summary>
    Private ReadOnly m_sDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_sDir, True)
    End Sub

    ''' <summary>A photo-like picture: colour gradients with fine grain, so JPEG cannot squeeze it much.</summary>
    Private Function MakePhoto(ByVal width As Integer, ByVal height As Integer) As String
        Dim file As String = Path.Combine(m_sDir, "photo.jpg")
        Using bmp As New Drawing.Bitmap(width, height, PixelFormat.Format24bppRgb)
            Dim data As BitmapData = bmp.LockBits(New Drawing.Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, bmp.PixelFormat)
            ' Rows can be padded, so Stride may exceed width × 3. The buffer is therefore sized
            ' from Stride, and each pixel starts at y × Stride + x × 3.
            Dim pixels(data.Stride * height - 1) As Byte
            ' The fixed seed of 1 produces the same picture on every run, so file sizes and the
            ' compression steps are repeatable.
            Dim rnd As New Random(1)
            For y As Integer = 0 To height - 1
                For x As Integer = 0 To width - 1
                    Dim i As Integer = y * data.Stride + x * 3
                    ' The first two bytes of each pixel follow the x and y gradients plus up to 39
                    ' of noise, wrapped by Mod 256. The third byte is noise from 0 to 63 plus 96,
                    ' giving a range of 96 to 159.
                    pixels(i) = CByte((x * 255 \ width + rnd.Next(40)) Mod 256)
                    pixels(i + 1) = CByte((y * 255 \ height + rnd.Next(40)) Mod 256)
                    pixels(i + 2) = CByte(rnd.Next(256) \ 4 + 96)
                Next
            Next
            ' The whole buffer, padding included, goes into the locked bits, and the bits are
            ' unlocked before Save.
            Runtime.InteropServices.Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
            bmp.UnlockBits(data)
            bmp.Save(file, ImageFormat.Jpeg)
        End Using
        Return file
    End Function

    ''' <summary>A PDF of two blank pages: the first landscape, the second portrait.</summary>
    Private Sub MakeTwoPagePdf(ByVal file As String)
        ' The objects are numbered 1 to 4 in array order: the catalog, the page tree, a 200×100
        ' page and a 100×200 page. MediaBox is [x0 y0 x1 y1], so the first page is the landscape
        ' one.
        Dim objects As String() = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R 4 0 R] /Count 2 >>",
                                   "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 200 100] >>", "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 100 200] >>"}
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            ' Each object's offset is the builder's length before the object is appended. The text
            ' is written as ASCII, so character counts equal the byte offsets the xref table
            ' needs. The first object sits at 9, just after "%PDF-1.4" and its line feed.
            offsets.Add(pdf.Length)
            pdf.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = pdf.Length
        ' The xref holds 5 entries: free entry 0, then one per object with its offset padded to
        ' ten digits, so 9 becomes 0000000009.
        pdf.Append("xref" & vbLf & "0 5" & vbLf & "0000000000 65535 f " & vbLf)
        offsets.ForEach(Sub(o) pdf.Append(o.ToString("D10") & " 00000 n " & vbLf))
        ' startxref points at where the xref section begins, which was captured before that
        ' section was appended.
        pdf.Append("trailer" & vbLf & "<< /Size 5 /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        System.IO.File.WriteAllText(file, pdf.ToString(), Encoding.ASCII)
    End Sub

    <Fact>
    Public Sub CompressImage_ShrinksAPhotoUnderTheLimitInItsProportions()
        ' A 4000×3000 source has a 4:3 ratio, so the shrunk copy must keep height / width at 0.75
        ' to two decimals.
        Dim photo As String = MakePhoto(4000, 3000)
        Dim target As String = Path.Combine(m_sDir, "small.jpg")

        ' "200K" means 200 × 1024 = 204800 bytes. The result must be below that and narrower than
        ' the 4000-pixel source.
        Assert.True(PubFunc.CompressImage(photo, target, "200K"))
        Assert.InRange(New FileInfo(target).Length, 1, 200 * 1024 - 1)
        Using small As Drawing.Image = Drawing.Image.FromFile(target)
            Assert.InRange(small.Width, 1, 3999)
            Assert.Equal(0.75, small.Height / small.Width, 2)
        End Using

        ' Still over the limit at the target width: the smaller image is saved at lower quality.
        Assert.True(PubFunc.CompressImage(photo, target, "60K"))
        Assert.InRange(New FileInfo(target).Length, 1, 60 * 1024)

        ' No limit, or a source under it or exactly at it, writes nothing and points the target at the source.
        For Each limit As String In {"0M", "1M", New FileInfo(target).Length & "B"}
            ' The path is rebuilt on each pass because the previous call rewrote untouched to the
            ' source path.
            Dim untouched As String = Path.Combine(m_sDir, "none.jpg")
            Assert.True(PubFunc.CompressImage(target, untouched, limit))
            Assert.Equal(target, untouched)
        Next
        ' None of the three calls created none.jpg.
        Assert.False(File.Exists(Path.Combine(m_sDir, "none.jpg")))
    End Sub

    <Fact>
    Public Sub GetLimitFileSize_ReadsTheUnitInPowersOf1024()
        ' K and M multiply by 1024 and 1024², so "1.5K" gives 1536. A lower-case unit gives 0, and
        ' a non-numeric number part throws a FormatException.
        Assert.Equal(2097152.0, PubFunc.GetLimitFileSize("2M"))
        Assert.Equal(1536.0, PubFunc.GetLimitFileSize("1.5K"))
        Assert.Equal(0.0, PubFunc.GetLimitFileSize("2k"))
        Assert.ThrowsAny(Of FormatException)(Function() PubFunc.GetLimitFileSize("xM"))
    End Sub

    <Fact>
    Public Sub PdfToJPG_WritesTheFirstPageAsAJpeg()
        ' PdfToJPG is given backslash paths, so the folder's forward slashes are swapped for both
        ' the input and the expected result.
        Dim winDir As String = m_sDir.Replace("/", "\")
        MakeTwoPagePdf(Path.Combine(m_sDir, "two.pdf"))
        Dim imagePath As String = ""

        PubFunc.PdfToJPG(winDir & "\two.pdf", winDir, imagePath)

        ' The image takes the PDF's name with ".jpeg" in the given folder. Only the first page,
        ' 200×100, is written, so the image comes out wider than tall.
        Assert.Equal(winDir & "\two.jpeg", imagePath)
        Using page As Drawing.Image = Drawing.Image.FromFile(Path.Combine(m_sDir, "two.jpeg"))
            Assert.Equal(ImageFormat.Jpeg.Guid, page.RawFormat.Guid)
            Assert.True(page.Width > page.Height)
        End Using
    End Sub

    <Fact>
    Public Sub RunCommand_RunsTheCommandThroughCmd()
        Dim outFile As String = Path.Combine(m_sDir, "out.txt")
        ' Output that fills the pipe must not stall the command before it writes the file.
        PubFunc.RunCommand("seq 1 100000; echo hi > " & outFile)
        ' The loop polls up to 100 times at 100 ms, about ten seconds, and stops as soon as the
        ' file has content.
        For waited As Integer = 1 To 100
            If File.Exists(outFile) AndAlso File.ReadAllText(outFile) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("hi" & vbLf, File.ReadAllText(outFile))

        Dim admFile As String = Path.Combine(m_sDir, "adm.txt")
        ' The admin variant is checked right after the call without waiting, so the file must
        ' already exist when RunCommandAdm returns.
        PubFunc.RunCommandAdm("echo admin > " & admFile)
        Assert.Equal("admin" & vbLf, File.ReadAllText(admFile))
    End Sub
    <Fact>
    Public Sub ProFiles_CompareAndFindVersions()
        ' For Pro, names match regardless of case and ignore the trailing version number. For
        ' Auto, the same names differ, and the third type compares regardless of case.
        Assert.True(PubFunc.CaxFileComp(EsDocType.Pro, "part.prt.1", "PART.PRT.3"))
        Assert.False(PubFunc.CaxFileComp(EsDocType.Auto, "part.prt.1", "PART.PRT.3"))
        Assert.True(PubFunc.CaxFileComp(EsDocType.Solidworks, "a.SLDPRT", "A.sldprt"))
        ' Auto names come back unchanged. For Pro, the version is dropped when no versioned file
        ' exists, and the highest one, part.prt.3, is returned once .1 and .3 exist. A folder that
        ' does not exist returns the given name as is.
        Assert.Equal("part.prt.3", PubFunc.RealFileName(EsDocType.Auto, m_sDir, "part.prt.3"))
        Assert.Equal("part.prt", PubFunc.RealFileName(EsDocType.Pro, m_sDir, "part.prt.3"))
        File.WriteAllText(Path.Combine(m_sDir, "part.prt.1"), "")
        File.WriteAllText(Path.Combine(m_sDir, "part.prt.3"), "")
        Assert.Equal("part.prt.3", PubFunc.RealFileName(EsDocType.Pro, m_sDir, "part.prt"))
        Assert.Equal("part.prt.3", PubFunc.RealFileName(EsDocType.Pro, Path.Combine(m_sDir, "missing"), "part.prt.3"))
        ' Only a numeric last segment is dropped: ".12" goes, while ".prt" and ".txt" stay.
        Assert.Equal("part.prt", PubFunc.ProFileNameNoVer("part.prt.12"))
        Assert.Equal("part.prt", PubFunc.ProFileNameNoVer("part.prt"))
        Assert.Equal("notes.txt", PubFunc.ProFileNameNoVer("notes.txt"))
    End Sub

    <Fact>
    Public Sub Lists_MatchWholeItems()
        ' ItemExists matches whole items regardless of case, so "B" is not found in "A,BC".
        ' ItemExistsIndex gives the zero-based position, 1 for "b" in "a|b", and -1 for "B" in
        ' "a,b".
        Assert.True(PubFunc.ItemExists("b", "A,B,C"))
        Assert.False(PubFunc.ItemExists("B", "A,BC"))
        Assert.Equal(1, PubFunc.ItemExistsIndex("b", "a|b", "|"c))
        Assert.Equal(-1, PubFunc.ItemExistsIndex("B", "a,b"))
        Dim list As String = "a,B"
        ' An item already present, regardless of case, is not appended again unless the last
        ' argument is True. An empty list takes the item without a leading separator.
        Assert.Equal("a,B", PubFunc.AppItemToList("b", list))
        Assert.Equal("a,B,b", PubFunc.AppItemToList("b", list, ",", True))
        list = ""
        Assert.Equal("x", PubFunc.AppItemToList("x", list))
        list = "a,b,c"
        Assert.Equal("a,c", PubFunc.RemoveItemFromList("b", list))
        list = "a"
        ' Removing the only item leaves an empty string, and RemoveItemFromList works with
        ' cstSplitChar as the separator too.
        Assert.Equal("", PubFunc.RemoveItemFromList("a", list))
        list = "A" & PubFunc.cstSplitChar & "B" & PubFunc.cstSplitChar & "C"
        Assert.Equal("A" & PubFunc.cstSplitChar & "C", PubFunc.RemoveItemFromList("B", list, PubFunc.cstSplitChar))
        Assert.Equal("?,?,?", PubFunc.CharList("?", 3))
    End Sub

    <Fact>
    Public Sub Sets_MinusIntersectionAndMerge()
        ' SetMinus matches case: "B" does not remove "b" but "c" removes "c", and the empty item
        ' is dropped. SetsHasIntersection ignores case, and an empty set meets nothing.
        Assert.Equal("a,b", PubFunc.SetMinus("a,b,,c", "B,c"))
        Assert.True(PubFunc.SetsHasIntersection("a,b", "X,B"))
        Assert.False(PubFunc.SetsHasIntersection("a,b", ""))
        Dim merged As String = "a"
        ' The spaced " a" is not added again, so only "b" joins. Merging "*" replaces the whole
        ' set with "*".
        PubFunc.MergeSet(merged, "b, a")
        Assert.Equal("a,b", merged)
        PubFunc.MergeSet(merged, "*")
        Assert.Equal("*", merged)
    End Sub

    <Fact>
    Public Sub FileNamesTypesAndSizes()
        ' GetFileExtend returns the text after the last dot, but a name whose only dot comes first
        ' has no extension. FileIsImage checks the extension regardless of case.
        Assert.Equal("txt", PubFunc.GetFileExtend("a.b.txt"))
        Assert.Equal("", PubFunc.GetFileExtend(".cfg"))
        Assert.True(PubFunc.FileIsImage("x.PNG"))
        Assert.False(PubFunc.FileIsImage("x.doc"))
        Assert.False(PubFunc.FileIsImage("main.c"))
        Assert.Equal("f.txt", PubFunc.GetFileName("c:\dir\f.txt"))
        ' GetFileName returns the text after the last backslash, so a path ending in one gives "".
        Assert.Equal("", PubFunc.GetFileName("c:\dir\"))
        ' Forbidden extensions match regardless of case, and "PHP5" counts too. A name without an
        ' extension is allowed.
        Assert.True(PubFunc.IsForbiddonUploadFile("a.PHP"))
        Assert.True(PubFunc.IsForbiddonUploadFile("a.PHP5"))
        Assert.False(PubFunc.IsForbiddonUploadFile("a.pdf"))
        Assert.False(PubFunc.IsForbiddonUploadFile("noext"))
        ' 2049 KB is 2 M with 1 KB left over, so 0 G, 1 M and 2049 KB give "3M 1KB". All zeros
        ' give "0 KB".
        Assert.Equal("3M 1KB", PubFunc.GetFileSizeSpec(0, 1, 2049))
        Assert.Equal("0 KB", PubFunc.GetFileSizeSpec(0, 0, 0))

        Dim file As String = Path.Combine(m_sDir, "data.bin")
        ' 1536 bytes is 1.5 KB and is reported as 2 KB, with the G and M parts both 0.
        System.IO.File.WriteAllBytes(file, New Byte(1535) {})
        Dim g, m, kb As Long
        Assert.True(PubFunc.GetFileSpace(file, g, m, kb))
        Assert.Equal({0L, 0L, 2L}, {g, m, kb})
        ' A missing file gives False. File2Base64 encodes the whole file and gives "" for an empty
        ' file or a missing one.
        Assert.False(PubFunc.GetFileSpace(Path.Combine(m_sDir, "missing"), g, m, kb))
        Assert.Equal(Convert.ToBase64String(New Byte(1535) {}), PubFunc.File2Base64(file))
        System.IO.File.WriteAllBytes(file, New Byte() {})
        Assert.Equal("", PubFunc.File2Base64(file))
        Assert.Equal("", PubFunc.File2Base64(Path.Combine(m_sDir, "missing")))
    End Sub

    <Fact>
    Public Sub AreBracketMatched_PairsEachCloseWithTheLatestOpen()
        ' Each closing bracket must match the latest unclosed opening one. "([)]" fails when ")"
        ' meets "[", "(a" is left open, and "a)" closes with nothing open. Other characters are
        ' skipped, and empty text passes.
        Assert.True(PubFunc.AreBracketMatched("f([a]{b})"))
        Assert.True(PubFunc.AreBracketMatched(""))
        Assert.False(PubFunc.AreBracketMatched("([)]"))
        Assert.False(PubFunc.AreBracketMatched("(a"))
        Assert.False(PubFunc.AreBracketMatched("a)"))
    End Sub

    <Fact>
    Public Sub SmallStringHelpers()
        ' "99999999999" exceeds the Integer maximum of 2147483647, so Str2Int gives 0.
        Assert.Equal(12, PubFunc.Str2Int("12"))
        Assert.Equal(0, PubFunc.Str2Int("99999999999"))
        Assert.True(PubFunc.HasSpecialChar("a#b"))
        Assert.False(PubFunc.HasSpecialChar("ab"))
        ' The surrounding spaces and the CR/LF in between are removed.
        Assert.Equal("ab", PubFunc.ClearSpecChar(" a" & vbCrLf & "b "))
        Dim folder As String = "c:\a"
        ' The call is made twice to show the backslash is added only when missing.
        PubFunc.AppendPathSplitChar(folder)
        PubFunc.AppendPathSplitChar(folder)
        Assert.Equal("c:\a\", folder)
        ' Mode 1 doubles single quotes, mode 2 doubles double quotes, and mode 3 does both.
        Assert.Equal("it''s ""x""", PubFunc.Instead("it's ""x""", 1))
        Assert.Equal("it's """"x""""", PubFunc.Instead("it's ""x""", 2))
        Assert.Equal("it''s """"x""""", PubFunc.Instead("it's ""x""", 3))
        ' Ceiling rounds toward positive infinity, so -2.5 gives -2. Non-numeric input gives 0.
        Assert.Equal({3, 3, -2, 0}, {PubFunc.Ceiling(2.1), PubFunc.Ceiling(2.5), PubFunc.Ceiling(-2.5), PubFunc.Ceiling("x")})
        Dim value As Object = "a b-c" & vbLf
        ' The list mixes char(n) codes, matched regardless of case, with a literal "-". Space
        ' (32), line feed (10) and "-" are removed from the ByRef value.
        PubFunc.IgnoreChar("char(32),-,CHAR(10)", value)
        Assert.Equal("abc", value)
        Assert.True(PubFunc.IsSocketError(10061))
        Assert.False(PubFunc.IsSocketError(1))
        ' RandomString produces digits only, as many as asked for.
        Assert.Matches("^[0-9]{6}$", PubFunc.RandomString(6))
        Dim node As XmlElement = New XmlDocument().CreateElement("n")
        node.SetAttribute("empty", "")
        ' An attribute that is present but empty returns "". The default applies only when the
        ' attribute is absent.
        Assert.Equal("", PubFunc.getNodeAttr(node, "empty", "d"))
        Assert.Equal("d", PubFunc.getNodeAttr(node, "missing", "d"))
    End Sub
End Class
