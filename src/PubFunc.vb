' Shared helpers used across the program: image compression down to a byte limit, delimited-string
' set operations, file-name, version and size utilities, command-shell launching and small text
' checks. The list helpers treat a string such as "A,B,C" as a set by wrapping both the list and
' the item in the separator and searching for the substring, so ItemExists underpins
' AppItemToList, MergeSet, SetsHasIntersection, FileIsImage and IsForbiddonUploadFile.
' CompressImage takes its threshold from GetLimitFileSize and its JPEG codec from GetEncoder.
' Apart from the constants, no state is kept between calls, and no method depends on another being
' called first.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text.RegularExpressions

Public Class PubFunc
    ''' <summary>
    ''' 字符串拼接分隔符
    ''' </summary>
    ''' <remarks></remarks>
    Public Const cstSplitChar As String = "##@+__+@##"
    ''' <summary>
    ''' 软件CAD软件产生的源文件扩展名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const cstProFileTypeExts As String = ".prt|.asm|.drw|.frm|.lay|.sec|.dgm|.rep|.mrk|.igs|.des|.stl|.wrl|.set|.vda|.stp|.stl|.obj|.PRT|.ASM|.DRW|.FRM|.LAY|.SEC|.DGM|.REP|.MRK|.IGS|.DES|.STL|.WRL|.SET|.VDA|.STP|.STL|.OBJ"
    ''' <summary>
    ''' FileIsImage matches against this list through ItemExists with "|" and OrdinalIgnoreCase, so
    ''' ".JPG" also matches.
    ''' </summary>
    Public Const cstImageFileTypeExts As String = ".png|.jpg|.jpeg|.bmp|.gif|.tiff|.tga|.exif|.fpx|.ico"


    ''' <summary> 压缩图片 </summary>
    ''' <param name="sourcePath">源图路径</param>
    ''' <param name="targetPath">目标存储路径</param>
    ''' <param name="fileSizeLimit">压缩文件限制大小 ,如'2M'</param> 
    ''' <param name="dftWidth">压缩目标宽度,默认1080</param> 
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CompressImage(ByVal sourcePath As String, ByRef targetPath As String, ByVal fileSizeLimit As String, Optional ByVal dftWidth As Integer = 1080) As Boolean
        ' A zero limit turns compression off. The method returns True, writes no file and points
        ' targetPath at sourcePath.
        Dim limitSize As Double = GetLimitFileSize(fileSizeLimit)
        If limitSize = 0 Then
            targetPath = sourcePath
            Return True
        End If

        ' Only the length is needed here. The stream is released before Image.FromFile reopens the
        ' same file.
        Dim fs As New FileStream(sourcePath, FileMode.Open, FileAccess.Read)
        Dim length As Long = fs.Length
        ' A source at or under the limit is left alone, and the method returns True without
        ' writing a file, pointing targetPath at sourcePath.
        If length <= limitSize Then
            fs.Dispose()
            targetPath = sourcePath
            Return True
        End If

        fs.Dispose()
        fs.Close()

        ' From here the source is larger than the limit. Image.FromFile keeps the file open until
        ' bmp is disposed, and that happens before anything is written to targetPath.
        Dim bmp As Bitmap = Image.FromFile(sourcePath)
        Dim ms As New MemoryStream()

        '如果源图宽度大于设定值,则按目标宽度压缩等比例缩小到max_width,并保存到内存流
        Dim min_width As Integer = bmp.Width
        Dim min_height As Integer = bmp.Height

        ' r0 is the height-to-width ratio, so each step keeps the aspect. Example: a 4000x3000
        ' source with dftWidth 1080 goes to widths 3200, 2560, 2048, 1638 and 1310, then Math.Max
        ' raises 1048 to 1080, so the loop ends at 1080x810.
        Dim r0 As Single = min_height * 1.0F / min_width
        ' Each pass draws from the original bmp, not from the previous step, and encodes it at
        ' default JPEG quality into ms. The first result strictly under the limit is written to
        ' targetPath and ends the method.
        While min_width > dftWidth
            min_width = Math.Max(CInt(min_width * 0.8), dftWidth)
            min_height = min_width * r0

            Dim organImage As Image = New Bitmap(min_width, min_height)
            Dim gr As Graphics = Graphics.FromImage(organImage)
            gr.InterpolationMode = Drawing2D.InterpolationMode.High
            gr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            gr.DrawImage(bmp, 0, 0, min_width, min_height)
            gr.Flush()
            ' Clearing ms first means it only ever holds the latest encoding, which the code after
            ' the loop relies on.
            ms.SetLength(0)
            organImage.Save(ms, Imaging.ImageFormat.Jpeg)
            gr.Dispose()
            organImage.Dispose()
            If ms.Length < limitSize Then
                bmp.Dispose()
                '文件符合已经要求
                fs = New FileStream(targetPath, FileMode.Create)
                ms.WriteTo(fs)
                ms.Close()
                fs.Close()
                Return True
            End If
        End While

        Dim msTemp As MemoryStream
        ' If the loop ran, ms holds the last scaled JPEG, which is still too big, and it is
        ' reloaded as bmp so the quality pass works on the smallest size. msTemp stays open while
        ' bmp uses it and is disposed only after bmp. If the source was already no wider than
        ' dftWidth, bmp is still the original.
        If bmp.Width <> min_width Then


            bmp.Dispose()
            '重新加载更新过的Image
            msTemp = New MemoryStream()
            ms.WriteTo(msTemp)
            msTemp.Position = 0
            bmp = Image.FromStream(msTemp)
        End If

        Dim jgcoding As ImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
        Dim ecParams As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
        Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
        ' Quality starts at 80 and is cut by a fifth and floored each round: 80, 64, 51, 40, 32,
        ' 25, 20, 16, 12, 9, 7, 5, 4, 3, 2, 1. length still holds the file size here, so at least
        ' one pass runs, and the loop stops once the size fits or after the pass at quality 1.
        Dim show_quality As Long = 80
        While length > limitSize
            '按目标比例压缩后仍大于限制大小
            Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(ecParams, show_quality)
            myEncoderParameters.Param(0) = myEncoderParameter
            ms.SetLength(0)
            bmp.Save(ms, jgcoding, myEncoderParameters)
            length = ms.Length
            If show_quality <= 1 Then
                Exit While
            End If
            show_quality = Math.Floor(show_quality * 0.8)
        End While

        bmp.Dispose()
        If Not msTemp Is Nothing Then
            msTemp.Dispose()
        End If
        ' False means even the lowest quality at the reduced size was over the limit. Nothing is
        ' written, and targetPath keeps the value the caller passed in.
        If length > limitSize Then

            ms.Dispose()
            Return False
        Else
            fs = New FileStream(targetPath, FileMode.Create)
            ms.WriteTo(fs)
            ms.Close()
            fs.Close()
            ms.Dispose()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the first codec whose FormatID equals the format's Guid, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Shared Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageDecoders()
        Dim codec As ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function

    ''' <summary>
    ''' 2014-3-4 获取设置的文件限制大小
    ''' </summary>
    ''' <param name="fileSizeLimit">文件大小设置格式,如:'2M'</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLimitFileSize(ByVal fileSizeLimit As String) As Double
        ' The last character is the unit and the rest is the number, so "2M" gives 2 * 1024 * 1024
        ' = 2097152 and "1.5K" gives 1536. Units are case-sensitive: any other last character,
        ' such as "m", leaves retV at 0, which CompressImage treats as no limit. An empty string,
        ' or a number part that doesn't parse, throws.
        Dim spec As String = fileSizeLimit.Substring(fileSizeLimit.Length - 1)
        Dim num As Double = Double.Parse(fileSizeLimit.Substring(0, fileSizeLimit.Length - 1))
        Dim retV As Double
        Select Case spec
            Case "B"
                retV = num
            Case "K"
                retV = num * 1024
            Case "M"
                retV = num * 1024 * 1024
            Case "G"
                retV = num * 1024 * 1024 * 1024
            Case "T"
                retV = num * 1024 * 1024 * 1024 * 1024
        End Select
        Return retV
    End Function

    ''' <summary>
    ''' 检查socket异常是否是连接不上或者断开连接后的异常
    ''' </summary>
    ''' <param name="errNumber">错误号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsSocketError(ByVal errNumber As Integer)
        ' Returns True only for the five listed numbers. The function declares no return type, so
        ' callers receive an Object holding the Boolean.
        If errNumber = 10061 Then
            Return True
        ElseIf errNumber = 10060 Then
            Return True
        ElseIf errNumber = 10054 Then
            Return True
        ElseIf errNumber = 10051 Then
            Return True
        ElseIf errNumber = 294 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 检查文件类型能否上传
    ''' </summary>
    ''' <param name="fileName">文件名</param>
    ''' <returns>true:不能上传,false:可以上传</returns>
    ''' <remarks></remarks>
    Public Shared Function IsForbiddonUploadFile(ByVal fileName As String) As Boolean
        ' GetExtension keeps the dot, which is removed before matching. A name with no extension
        ' is allowed.
        Dim ext As String = System.IO.Path.GetExtension(fileName).Trim()
        If String.IsNullOrEmpty(ext) Then Return False
        If ext.StartsWith(".") Then
            ext = ext.Substring(1)
        End If
        If String.IsNullOrEmpty(ext) Then Return False
        ' The exact match ignores case through ItemExists. The regex below also refuses any
        ' extension that merely starts with a listed one, so "php5" is refused, and so are "csv"
        ' and "plist".
        If PubFunc.ItemExists(ext.ToLower(), "asp|aspx|ashx|asmx|cs|vb|vbs|js|jsp|php|htm|html|css|pl|py|shtml|sh|cgi", "|") = True Then Return True
        Dim pattern As String = "^(asp|aspx|ashx|asmx|cs|vb|vbs|js|jsp|php|htm|html|css|pl|py|shtml|sh|cgi)"
        Dim m As Match = Regex.Match(ext.ToLower(), pattern)
        If m.Success Then Return True
        Return False
    End Function

    ''' <summary>
    ''' 字符串转整数,现错误返回0
    ''' </summary>
    ''' <param name="v"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Str2Int(v As String) As Integer
        ' Text that doesn't parse as a whole Integer, such as "1.5" or a number beyond Int32
        ' range, returns 0, because TryParse leaves i at 0 when it fails.
        If String.IsNullOrEmpty(v) Then Return 0
        Dim i As Integer = 0
        Integer.TryParse(v, i)
        Return i
    End Function


#Region "dosCommands"
    ''' <summary>
    ''' 运行Dos命令 
    ''' </summary>
    ''' <param name="command"></param>
    ''' <remarks></remarks>
    Public Shared Sub RunCommand(ByVal command As String)
        ' cmd.exe starts with no arguments and reads its commands from standard input. Redirecting
        ' the streams requires UseShellExecute False, and the asynchronous reads below need that
        ' too.
        Dim p As New Process()
        p.StartInfo.FileName = "cmd.exe"
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.CreateNoWindow = True
        p.Start()
        ' The output is read and dropped, so a full pipe cannot stall cmd.
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        ' The command is fed to cmd's standard input and followed by "exit" so the shell ends. The
        ' method returns without waiting for it; the process is disposed when it exits.
        p.StandardInput.WriteLine(command)
        p.StandardInput.WriteLine("exit")
        AddHandler p.Exited, Sub() p.Dispose()
        p.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' 用指定的用户权限运行Dos命令
    ''' </summary>
    ''' <param name="command"></param>
    ''' <remarks></remarks>
    Public Shared Sub RunCommandAdm(ByVal command As String)
        ' The command is quoted after /C and run with the "runas" verb, which needs
        ' UseShellExecute True. Unlike RunCommand, this method blocks until the shell exits.
        Dim processInfo As New System.Diagnostics.ProcessStartInfo()
        processInfo.FileName = "cmd.exe"
        processInfo.Arguments = "/C " & """" & command & """"
        processInfo.Verb = "runas"
        processInfo.UseShellExecute = True
        processInfo.CreateNoWindow = True
        Using p As Process = Process.Start(processInfo)
            p.WaitForExit()
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' 检查是否含有特殊字符
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasSpecialChar(s As String) As Boolean
        ' Only these eleven characters count, and a null s throws.
        Dim iSpeChar() As Char = New Char() {","c, "!"c, "@"c, "#"c, "$"c, "%"c, "^"c, "&"c, "*"c, "|"c, "?"c}
        Return s.IndexOfAny(iSpeChar) >= 0
    End Function

    ''' <summary>
    ''' Repeats the text n times, joined by the separator, so ("?", 3) gives "?,?,?". An n of zero
    ''' or less gives an empty string.
    ''' </summary>
    Public Shared Function CharList([char] As String, n As Integer, Optional ByVal spliter As String = ",") As String
        Dim cl As String = ""
        For i As Integer = 1 To n
            If i = 1 Then cl = [char] Else cl = cl & spliter & [char]
        Next
        Return cl
    End Function

    ''' <summary>
    ''' 将指定字项添加组名到组列表中,若组列表为空则,函数会自动初始化组名到列表中
    ''' </summary>
    ''' <param name="itemName">组名 </param>
    ''' <param name="itemList">组列表,以分隔符分隔 </param>
    ''' <param name="splitChar">分隔符 ,默认为"," </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AppItemToList(ByVal itemName As String, ByRef itemList As String,
                                         Optional ByVal splitChar As String = ",", Optional ByVal ignoreChkRepeat As Boolean = False) As String
        ' An empty item is never added. An empty list becomes the item alone, with no separator.
        ' itemList is ByRef, and it is both updated and returned.
        If String.IsNullOrEmpty(itemName) Then Return itemList
        If String.IsNullOrEmpty(itemList) Then
            '若组列表为空,则初始化组列表
            itemList = itemName
        Else
            ' hasRepeat is True when the item should be appended. With ignoreChkRepeat set the
            ' item is always appended; otherwise it is appended only if ItemExists can't find it.
            ' Adding "b" to "A,B" leaves "A,B", while adding "C" gives "A,B,C".
            Dim hasRepeat As Boolean = True
            If ignoreChkRepeat = False Then
                hasRepeat = (PubFunc.ItemExists(itemName, itemList, splitChar) = False)
            End If

            If hasRepeat = True Then
                itemList &= splitChar & itemName
            End If
        End If
        Return itemList
    End Function
    ''' <summary>
    ''' 判断是否存在成员
    ''' </summary>
    ''' <param name="itemName">成员名称</param>
    ''' <param name="itemList">成员列表,以分隔符分隔,如: A,B,C; 若分隔符为"|",则列表形式为:A|B|C</param>
    ''' <param name="splitChar">分隔符,默认为',' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ItemExists(ByVal itemName As String, ByVal itemList As String, Optional ByVal splitChar As String = ",") As Boolean
        If String.IsNullOrEmpty(itemList) Then Return False
        ' Wrapping both sides in the separator limits the match to whole items. "B" is found in
        ' "A,B,C" as ",B," inside ",A,B,C,", but "A" is not found in "AB,C". Case is ignored, and
        ' spaces around items are kept, so "B" doesn't match "A, B".
        Return (splitChar & itemList & splitChar).IndexOf(splitChar & itemName & splitChar, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Public Shared Function SetMinus(ByVal set1 As String, ByVal set2 As String, Optional ByVal splitChar As String = ",") As String
        '求集合1中有,但集合2中没有的成员之集合,即两个集合相减
        Dim thisItem As String
        Dim ret As String = ""
        ' Any runtime error jumps to L0 and returns an empty string, the same result as an empty
        ' difference.
        On Error GoTo L0
        Dim mySet2 As String = splitChar & set2 & splitChar
        Dim setArr() As String = set1.Split(New String() {splitChar}, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer
        Dim Ubnd As Integer = UBound(setArr)
        For i = 0 To Ubnd
            thisItem = splitChar & setArr(i) & splitChar
            ' Unlike ItemExists, this match is case-sensitive, and empty entries of set1 are
            ' dropped. Set1 "A,B,C" minus set2 "b,C" gives "A,B".
            If InStr(1, mySet2, thisItem, CompareMethod.Binary) = 0 Then
                If ret = "" Then
                    ret = setArr(i)
                Else
                    ret = ret & splitChar & setArr(i)
                End If
            End If
        Next
        Return ret
L0:
        Return ""
    End Function

    ''' <summary>
    ''' 从列表中移除子项
    ''' </summary>
    ''' <param name="itemName">子项名称 </param>
    ''' <param name="itemList">列表</param>
    ''' <param name="splitChar">分割符</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RemoveItemFromList(ByVal itemName As String, ByRef itemList As String,
                                              Optional ByVal splitChar As String = ",") As String
        If String.IsNullOrEmpty(itemList) Then Return (itemList)

        Dim list As String = splitChar & itemList & splitChar
        Dim delItem As String = splitChar & itemName & splitChar
        ' The match is case-sensitive, and an item that isn't present leaves itemList unchanged.
        ' Removing "B" from "A,B,C" turns ",A,B,C," into ",A,C,", and trimming one separator from
        ' each end gives "A,C". Removing the only item leaves just the separator, which becomes
        ' "".
        Dim delItemIdx As Integer = list.IndexOf(delItem)
        If delItemIdx >= 0 Then
            list = list.Replace(delItem, splitChar)
            If list = splitChar Then
                itemList = ""
            Else
                itemList = list.Substring(splitChar.Length, list.Length - 2 * splitChar.Length)
            End If
            Return (itemList)

        End If
        Return (itemList)
    End Function

    Public Shared Function SetsHasIntersection(ByVal set1 As String, ByVal set2 As String, Optional ByVal splitChar As String = ",") As Boolean
        '判断两个集合是否含有交集

        Dim tItems() As String

        If String.IsNullOrEmpty(set1) OrElse String.IsNullOrEmpty(set2) Then
            Return False
        End If
        ' Each item of set2 is checked with ItemExists, so the test ignores case and stops at the
        ' first shared item: "a,x" and "X,Y" intersect.
        tItems = Split(set2, splitChar)

        For i As Integer = 0 To tItems.Length - 1
            If ItemExists(tItems(i), set1, splitChar) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Shared Function ClearSpecChar(s As String) As String
        '去除字符串中的特殊符号
        s = Trim(s)
        s = Replace(s, Chr(&HA), "")
        s = Replace(s, Chr(&HD), "")
        s = Replace(s, vbCrLf, "")
        Return s
    End Function

    Public Shared Sub AppendPathSplitChar(ByRef s As String, Optional ByVal splitChar As String = "\")
        '为一个路径名添加结尾的分割符
        If s(s.Length - 1) = splitChar Then Exit Sub
        s &= splitChar
    End Sub

    Public Shared Function GetFileSizeSpec(ByVal g As Integer, ByVal m As Integer, ByVal b As Integer) As String
        '获取文件尺寸
        Call CarryOver(m, b)
        Call CarryOver(g, m)
        Dim ret As String = ""
        If g > 0 Then
            ret = ret & g.ToString & "G "
        End If
        If m > 0 Then
            ret = ret & m.ToString & "M "
        End If
        If b > 0 Then
            ret = ret & b.ToString & "KB"
        End If

        If String.IsNullOrEmpty(ret) Then ret = "0 KB"
        Return ret
    End Function

    Private Shared Sub CarryOver(ByRef b As Integer, ByRef c As Integer)
        ' Moves whole multiples of 1024 from c into b and leaves the remainder in c.
        b += c \ 1024
        c = c Mod 1024
    End Sub

    Public Shared Function GetFileExtend(ByVal fileName As String) As String
        Dim getv As String = ""
        Dim extLastIdx As Integer = fileName.LastIndexOf(".")
        ' Returns the text after the last dot, without the dot. A name with no dot, or with its
        ' last dot at position 0 as in ".config", gives an empty string; a trailing dot also
        ' yields an empty string.
        If extLastIdx <= 0 AndAlso extLastIdx <= fileName.Length - 1 Then
            Return getv
        End If
        getv = fileName.Substring(extLastIdx + 1)
        Return getv
    End Function

    Public Shared Function FileIsImage(ByVal fileName As String) As Boolean
        Dim nowFileExt As String = GetFileExtend(fileName)
        If nowFileExt = "" Then Return False
        ' The dot is added back because the entries in the constant include it.
        Return PubFunc.ItemExists("." & nowFileExt, cstImageFileTypeExts, "|")
    End Function

    Public Shared Function GetFileName(filePath As String) As String
        Dim lastSplit As Integer = filePath.LastIndexOf("\")
        ' Only "\" counts as a separator. A path with none, or one that ends in one, gives an
        ' empty string and not the whole input.
        If lastSplit < 0 OrElse lastSplit >= filePath.Length - 1 Then Return ""
        Return filePath.Substring(lastSplit + 1)
    End Function

    Public Shared Function RealFileName(ByVal caxDocType As Integer, ByVal path As String, ByVal fileName As String) As String
        Dim ret As String = fileName
        ' Only the Pro type changes the name. Every other value, listed or not, returns fileName
        ' unchanged.
        Select Case caxDocType
            Case EsDocType.Pro
                ret = pros_RealFileName(path, fileName)
            Case EsDocType.Auto
                ret = fileName
            Case EsDocType.VeryGoodEda
                ret = fileName
            Case EsDocType.Solidworks
                ret = fileName
        End Select
        Return ret
    End Function
    Private Shared Function pros_RealFileName(path As String, ByVal fileName As String) As String
        Dim idx As Integer = 0, dirFile As String
        Dim ret As String = ""
        Dim setFileName As String = ""
        Dim proFileName As String = ""


        ' If the last four characters occur in the extension constant, the name is kept whole;
        ' otherwise the part after the last dot is cut off. A name shorter than four characters
        ' throws here, outside the Try.
        If PubFunc.cstProFileTypeExts.Contains(fileName.Substring(fileName.Length - 4, 4)) Then
            setFileName = fileName
        ElseIf fileName.Contains(".") Then
            setFileName = fileName.Substring(0, fileName.LastIndexOf("."))

        End If
        proFileName = System.IO.Path.Combine(path.ToLower, setFileName.ToLower)

        Try
            ' Files whose lower-cased path starts with the base name are scanned. A numeric suffix
            ' after it replaces idx when larger, and a file equal to the base name sets idx back
            ' to 0. With "part.prt.3" and "part.prt.12" present, fileName "part.prt.3" returns
            ' "part.prt.12".
            For Each dirFile In Directory.GetFiles(path)
                If dirFile.Length < proFileName.Length Then
                    Continue For
                End If
                If dirFile.ToLower.Substring(0, proFileName.Length) <> proFileName Then
                    Continue For
                End If

                If dirFile.ToLower = proFileName Then
                    idx = 0
                Else
                    ret = dirFile.ToLower.Substring(proFileName.Length + 1)
                    If IsNumeric(ret) Then
                        idx = IIf(idx < CInt(ret), CInt(ret), idx)
                    End If
                End If
            Next
            ' idx 0 returns the bare base name, in its original case. Any exception, such as a
            ' missing directory, falls through to return fileName unchanged.
            If idx = 0 Then
                Return setFileName
            Else
                Return setFileName & "." & idx
            End If
        Catch ex As Exception
        End Try
        Return fileName
    End Function

    Public Shared Function CaxFileComp(ByVal caxDocType As Integer, ByVal file1 As String, ByVal file2 As String) As Boolean
        ' Only the Pro type compares names without their numeric version suffix. The other types
        ' fall through the empty branches to a plain comparison of the upper-cased names. Under
        ' Pro, "a.prt.5" and "A.PRT.2" are equal.
        Select Case caxDocType
            Case EsDocType.Pro
                Return pros_FileComp(file1.ToUpper, file2.ToUpper)
            Case EsDocType.Auto
            Case EsDocType.VeryGoodEda
            Case EsDocType.Solidworks
        End Select
        Return (String.Compare(file1.ToUpper, file2.ToUpper) = 0)
    End Function
    Private Shared Function pros_FileComp(ByVal file1 As String, ByVal file2 As String) As Boolean
        Dim ret As Boolean = (PubFunc.ProFileNameNoVer(file1) = PubFunc.ProFileNameNoVer(file2))
        Return ret
    End Function
    Public Shared Function ProFileNameNoVer(ByVal fileName As String) As String
        ' Removes a numeric part after the last dot, so "box.prt.7" gives "box.prt". A name is
        ' returned unchanged if it has no dot, is shorter than five characters, ends in a listed
        ' four-character extension, or ends in a non-numeric part.
        If Not fileName.Contains(".") Then Return fileName
        If fileName.Length < 5 Then Return fileName
        If cstProFileTypeExts.Contains(fileName.Substring(fileName.Length - 4, 4)) Then Return fileName
        If Not IsNumeric(fileName.Substring(fileName.LastIndexOf(".") + 1)) Then Return fileName
        Return fileName.Substring(0, fileName.LastIndexOf("."))
    End Function

    Public Shared Function GetFileSpace(ByVal filePath As String, ByRef sizeG As Long, ByRef sizeM As Long, ByRef sizeKB As Long) As Boolean
        Dim ret As Boolean = False
        Try
            Dim fi As New System.IO.FileInfo(filePath)
            ' Splits the length into whole gigabytes, the megabyte remainder and the kilobyte
            ' remainder: 1610612736 bytes gives 1, 512 and 0. The kilobyte part rounds up before
            ' Mod 1024, so 1 byte gives 1 KB but exactly 1 MB gives 0 KB.
            sizeG = fi.Length \ (1024 * 1024 * 1024)
            sizeM = fi.Length \ (1024 * 1024) Mod 1024
            sizeKB = CType(Math.Ceiling(fi.Length / 1024) Mod 1024, Long)
            ret = True
        Catch ex As Exception
            ' On any failure, such as a missing file, all three parts are set to zero and False is
            ' returned.
            sizeG = 0 : sizeM = 0 : sizeKB = 0
            ret = False
        End Try
        Return ret
    End Function


    Public Shared Function GetRandDocCheckOut() As String
        Dim t1 As DateTime = DateTime.Now()
        ' A timestamp to the second is followed by the millisecond count without padding, so 7 ms
        ' adds "7" and 123 ms adds "123". Two calls within the same millisecond return the same
        ' value.
        Dim ret As String = Format(t1, "yyyyMMddHHmmss") & t1.Millisecond
        Return ret
    End Function
    Public Shared Sub ReleaseComObject(ByRef obj As Object)
        If obj Is Nothing Then
        Else
            ' FinalReleaseComObject drops all runtime references to the COM object at once.
            ' Setting the ByRef variable to Nothing clears the caller's copy as well.
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(obj)
            obj = Nothing
        End If
    End Sub

    Public Shared Sub MergeSet(ByRef set1 As String, ByVal set2 As String, Optional ByVal splitChar As String = ",")
        '向集合1中添加集合2中的所有成员
        If set2 = "" Then
        ElseIf set1 = "*" OrElse set2 = "*" Then
            set1 = "*"
        ElseIf set1 = "" Then
            set1 = set2
        Else
            Dim itm() As String, i As Integer
            itm = Split(set2, splitChar)
            For i = 0 To UBound(itm)
                AppItemToList(Trim(itm(i)), set1, splitChar)
            Next
        End If
    End Sub
    Public Shared Function Instead(ByVal str As String, ByVal k As Integer) As String
        '替换字符串中的特殊字符

        If String.IsNullOrEmpty(str) Then Instead = "" : Exit Function
        Dim sS As String
        sS = str
        Instead = RTrim(sS)
        ' k 1 doubles single quotes, k 2 doubles double quotes, and any other k doubles both, so
        ' with k 0 the text it's "x" becomes it''s ""x"".
        If k = 1 Then
            'SQL语句中的
            sS = Replace(sS, "'", "''")
        ElseIf k = 2 Then
            'XML中的
            sS = Replace(sS, """", """""")
        Else
            sS = Replace(sS, "'", "''")
            sS = Replace(sS, """", """""")
        End If
        Instead = sS

    End Function
    Public Shared Function Ceiling(ByVal n As Object) As Integer
        If IsNumeric(n) Then
            Dim num As Double = CType(n, Double)
            ' Math.Round rounds halves to even, so the value is bumped up whenever rounding went
            ' below it. 2.3 rounds to 2 and returns 3, 2.5 rounds to 2 and returns 3, and 2.7
            ' returns 3. Input that isn't numeric returns 0.
            Return IIf(Math.Round(num) >= num, Math.Round(num), Math.Round(num) + 1)
        Else
            Return 0
        End If
    End Function
    Public Shared Function ItemExistsIndex(ByVal itemName As String, ByVal itemList As String, Optional ByVal splitChar As Char = ","c) As Integer
        If String.IsNullOrEmpty(itemList) Then Return -1
        ' Unlike ItemExists, this compares case-sensitively and returns the zero-based position:
        ' "B" in "A,B,C" gives 1 and "b" gives -1.
        Dim itemArr() As String = itemList.Split(splitChar)
        For i As Integer = 0 To itemArr.Length - 1
            If itemName.Equals(itemArr(i)) Then Return i
        Next
        Return -1
    End Function

    Public Shared Function getNodeAttr(node As Xml.XmlElement, attrName As String, dftValue As String) As String
        Dim ret As String = dftValue
        ' Checking for the attribute first means a missing one yields dftValue, while an attribute
        ' that is present but empty yields "".
        If node.Attributes.GetNamedItem(attrName) IsNot Nothing Then
            ret = node.GetAttribute(attrName)
        End If
        Return ret
    End Function

    Public Shared Sub IgnoreChar(ignoreChar As String, ByRef v As [Object])
        If String.IsNullOrEmpty(ignoreChar) Then Return


        If v Is Nothing Then Return
        If String.IsNullOrEmpty(v.ToString()) Then Return

        ' ignoreChar is a comma-separated list. The tokens CHAR(10) and CHAR(32), in any case,
        ' remove line feeds and spaces, and any other token is removed as literal text, so
        ' "CHAR(32),-" turns "12 3-4" into "1234". v ends up holding a String.
        For Each icStr As String In ignoreChar.Split(","c)
            '忽略的字符可包括: 回车 CHAR换行符 char(10), 空格 char(32) 特殊的处理 全部移除 
            If icStr.ToUpper() = "CHAR(10)" Then
                v = v.ToString().Replace(vbLf, "")
            ElseIf icStr.ToUpper() = "CHAR(32)" Then
                v = v.ToString().Replace(" ", "")
            Else
                v = v.ToString().Replace(icStr, "")
            End If
        Next
    End Sub

    Public Shared Function RandomString(len As Integer) As String
        Dim ret As String = ""
        ' Returns len random decimal digits, and leading zeros are possible. A len of zero or less
        ' gives an empty string.
        Dim myRnd As New Random()
        Dim numChar() As Char = {"0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c}
        Dim cuCharIdx As Integer
        Dim rangeNum As Integer = numChar.Length

        For i As Integer = 0 To len - 1
            cuCharIdx = myRnd.Next(rangeNum)
            ret &= numChar(cuCharIdx)
        Next

        Return ret
    End Function
    Public Shared Sub PdfToJPG(pdfInputPath As String, imageOutputPath As String, ByRef ImagePath As String, Optional startPageNum As Integer = 1, Optional endPageNum As Integer = 1)
        ' iFileName keeps its leading backslash, and iPrefix is the part before the first dot, so
        ' input "C:\in\a.b.pdf" with output "D:\out" gives "D:\out\a.jpeg". The input path needs
        ' at least one backslash.
        Dim iFileName As String = pdfInputPath.Substring(pdfInputPath.LastIndexOf("\"))
        Dim iPrefix As String = iFileName.Split("."c)(0)
        SpireHelper.SpireHelper.PdfToImage(pdfInputPath, imageOutputPath & iPrefix & ".jpeg")

        ImagePath = imageOutputPath & iPrefix & ".jpeg"

    End Sub


    ''' <summary>
    ''' 将文件字节数组转化成 Base字符串
    ''' </summary>
    ''' <param name="path">文件绝对路径</param>
    ''' <returns>base64字符串</returns>
    ''' <remarks></remarks>
    Public Shared Function File2Base64(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then
            Return ""
        End If
        If Not File.Exists(path) Then
            Return ""
        End If
        Try
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                ' A missing path, an empty file and a read error all return "", so callers can't
                ' tell them apart.
                If fs.Length = 0 Then
                    Return ""
                End If
                '定义一个和文件大小一样的byte数值
                Dim bt(fs.Length - 1) As Byte
                '读取图像，转化位子自己数组
                fs.Read(bt, 0, bt.Length)
                Return Convert.ToBase64String(bt)
            End Using
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' 检查括号匹配
    ''' </summary>
    ''' <param name="input">输入公式</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AreBracketMatched(input As String) As Boolean
        '括号对称检查
        If String.IsNullOrEmpty(input) Then Return True
        ' Openers are pushed, and each closer must pair with the most recent one, so "(a[b])"
        ' passes and "([)]" fails at ")". All other characters are ignored, and anything still
        ' open at the end fails.
        Dim mStack = New Stack()
        Dim leftBracketChars As String = "(,[,{"
        Dim rightBracketChars As String = "),],}"
        Dim aChar As String
        For i As Integer = 0 To input.Length - 1
            aChar = input.Substring(i, 1)
            If ItemExists(aChar, leftBracketChars) Then
                mStack.Push(aChar)
            ElseIf ItemExists(aChar, rightBracketChars) Then
                If mStack.Count = 0 Then Return False
                If BracketsMatch(mStack.Pop().ToString(), aChar) = False Then Return False
            End If
        Next
        If mStack.Count = 0 Then Return True
        Return False
    End Function

    Private Shared Function BracketsMatch(left As String, right As String) As Boolean
        '检查两个符号是否对称
        If left = "(" AndAlso right = ")" Then Return True
        If left = "[" AndAlso right = "]" Then Return True
        If left = "{" AndAlso right = "}" Then Return True
        Return False
    End Function

End Class
