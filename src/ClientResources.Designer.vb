'''<summary>
'''  一个强类型的资源类，用于查找本地化的字符串等。
'''</summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
Friend Class ClientResources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared currentCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    '''<summary>
    '''  返回此类使用的缓存的 ResourceManager 实例。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ESClient10.res", GetType(ClientResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  重写当前线程的 CurrentUICulture 属性，方法是使用此强类型资源类
    '''  执行资源查找。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property ResourceCulture() As Global.System.Globalization.CultureInfo
        Get
            Return currentCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            currentCulture = value
        End Set
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property ControlPropertiesIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ControlProperties_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property CoverPageRemoveIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CoverPageRemove_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property CreateDiagramIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CreateDiagram_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property CreateReportIcon24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CreateReport_24", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property CreateReportIcon32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CreateReport_32", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property EditCitationIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("EditCitation_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FileLinksToFilesIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FileLinksToFiles_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FilePrintIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FilePrint_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FileSaveIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FileSave_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FrameCreateLeftIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FrameCreateLeft_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FunctionsDateTimeInsertGalleryIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FunctionsDateTimeInsertGallery_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property FunctionsLookupReferenceInsertGalleryIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FunctionsLookupReferenceInsertGallery_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property GoLeftToRightIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("GoLeftToRight_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property GoRtlIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("GoRtl_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property HelpIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Help_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property HighImportanceIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("HighImportance_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property HyperlinkInsertIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("HyperlinkInsert_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property MacroConditionsIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("MacroConditions_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property MergeCellsIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("MergeCells_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property PictureInsertFromFileIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("PictureInsertFromFile_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR1() As String
        Get
            Return ResourceManager.GetString("R1", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR10() As String
        Get
            Return ResourceManager.GetString("R10", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR1000() As String
        Get
            Return ResourceManager.GetString("R1000", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR11() As String
        Get
            Return ResourceManager.GetString("R11", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR12() As String
        Get
            Return ResourceManager.GetString("R12", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR13() As String
        Get
            Return ResourceManager.GetString("R13", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR14() As String
        Get
            Return ResourceManager.GetString("R14", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR15() As String
        Get
            Return ResourceManager.GetString("R15", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR16() As String
        Get
            Return ResourceManager.GetString("R16", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR17() As String
        Get
            Return ResourceManager.GetString("R17", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR18() As String
        Get
            Return ResourceManager.GetString("R18", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR2() As String
        Get
            Return ResourceManager.GetString("R2", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR20() As String
        Get
            Return ResourceManager.GetString("R20", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR21() As String
        Get
            Return ResourceManager.GetString("R21", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR22() As String
        Get
            Return ResourceManager.GetString("R22", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR23() As String
        Get
            Return ResourceManager.GetString("R23", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24() As String
        Get
            Return ResourceManager.GetString("R24", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24500() As String
        Get
            Return ResourceManager.GetString("R24500", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24501() As String
        Get
            Return ResourceManager.GetString("R24501", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24502() As String
        Get
            Return ResourceManager.GetString("R24502", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24503() As String
        Get
            Return ResourceManager.GetString("R24503", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24504() As String
        Get
            Return ResourceManager.GetString("R24504", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24505() As String
        Get
            Return ResourceManager.GetString("R24505", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24506() As String
        Get
            Return ResourceManager.GetString("R24506", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24507() As String
        Get
            Return ResourceManager.GetString("R24507", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24508() As String
        Get
            Return ResourceManager.GetString("R24508", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24509() As String
        Get
            Return ResourceManager.GetString("R24509", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24510() As String
        Get
            Return ResourceManager.GetString("R24510", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24511() As String
        Get
            Return ResourceManager.GetString("R24511", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24512() As String
        Get
            Return ResourceManager.GetString("R24512", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24513() As String
        Get
            Return ResourceManager.GetString("R24513", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24514() As String
        Get
            Return ResourceManager.GetString("R24514", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24515() As String
        Get
            Return ResourceManager.GetString("R24515", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24516() As String
        Get
            Return ResourceManager.GetString("R24516", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24517() As String
        Get
            Return ResourceManager.GetString("R24517", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24518() As String
        Get
            Return ResourceManager.GetString("R24518", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24519() As String
        Get
            Return ResourceManager.GetString("R24519", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24520() As String
        Get
            Return ResourceManager.GetString("R24520", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24521() As String
        Get
            Return ResourceManager.GetString("R24521", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24522() As String
        Get
            Return ResourceManager.GetString("R24522", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24523() As String
        Get
            Return ResourceManager.GetString("R24523", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24524() As String
        Get
            Return ResourceManager.GetString("R24524", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24525() As String
        Get
            Return ResourceManager.GetString("R24525", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24526() As String
        Get
            Return ResourceManager.GetString("R24526", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24527() As String
        Get
            Return ResourceManager.GetString("R24527", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24528() As String
        Get
            Return ResourceManager.GetString("R24528", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24529() As String
        Get
            Return ResourceManager.GetString("R24529", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24530() As String
        Get
            Return ResourceManager.GetString("R24530", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24531() As String
        Get
            Return ResourceManager.GetString("R24531", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24532() As String
        Get
            Return ResourceManager.GetString("R24532", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24533() As String
        Get
            Return ResourceManager.GetString("R24533", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24534() As String
        Get
            Return ResourceManager.GetString("R24534", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24535() As String
        Get
            Return ResourceManager.GetString("R24535", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24536() As String
        Get
            Return ResourceManager.GetString("R24536", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24537() As String
        Get
            Return ResourceManager.GetString("R24537", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24538() As String
        Get
            Return ResourceManager.GetString("R24538", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24539() As String
        Get
            Return ResourceManager.GetString("R24539", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24540() As String
        Get
            Return ResourceManager.GetString("R24540", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24541() As String
        Get
            Return ResourceManager.GetString("R24541", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24542() As String
        Get
            Return ResourceManager.GetString("R24542", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24543() As String
        Get
            Return ResourceManager.GetString("R24543", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24544() As String
        Get
            Return ResourceManager.GetString("R24544", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24545() As String
        Get
            Return ResourceManager.GetString("R24545", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24546() As String
        Get
            Return ResourceManager.GetString("R24546", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24547() As String
        Get
            Return ResourceManager.GetString("R24547", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24548() As String
        Get
            Return ResourceManager.GetString("R24548", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24549() As String
        Get
            Return ResourceManager.GetString("R24549", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24550() As String
        Get
            Return ResourceManager.GetString("R24550", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24551() As String
        Get
            Return ResourceManager.GetString("R24551", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24552() As String
        Get
            Return ResourceManager.GetString("R24552", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24553() As String
        Get
            Return ResourceManager.GetString("R24553", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24554() As String
        Get
            Return ResourceManager.GetString("R24554", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24555() As String
        Get
            Return ResourceManager.GetString("R24555", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24556() As String
        Get
            Return ResourceManager.GetString("R24556", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24557() As String
        Get
            Return ResourceManager.GetString("R24557", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24558() As String
        Get
            Return ResourceManager.GetString("R24558", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24559() As String
        Get
            Return ResourceManager.GetString("R24559", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24560() As String
        Get
            Return ResourceManager.GetString("R24560", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24561() As String
        Get
            Return ResourceManager.GetString("R24561", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24562() As String
        Get
            Return ResourceManager.GetString("R24562", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24563() As String
        Get
            Return ResourceManager.GetString("R24563", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24564() As String
        Get
            Return ResourceManager.GetString("R24564", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24565() As String
        Get
            Return ResourceManager.GetString("R24565", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24566() As String
        Get
            Return ResourceManager.GetString("R24566", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24567() As String
        Get
            Return ResourceManager.GetString("R24567", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24568() As String
        Get
            Return ResourceManager.GetString("R24568", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24569() As String
        Get
            Return ResourceManager.GetString("R24569", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24570() As String
        Get
            Return ResourceManager.GetString("R24570", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24571() As String
        Get
            Return ResourceManager.GetString("R24571", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24572() As String
        Get
            Return ResourceManager.GetString("R24572", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24573() As String
        Get
            Return ResourceManager.GetString("R24573", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24574() As String
        Get
            Return ResourceManager.GetString("R24574", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24575() As String
        Get
            Return ResourceManager.GetString("R24575", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24576() As String
        Get
            Return ResourceManager.GetString("R24576", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24577() As String
        Get
            Return ResourceManager.GetString("R24577", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24578() As String
        Get
            Return ResourceManager.GetString("R24578", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24579() As String
        Get
            Return ResourceManager.GetString("R24579", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24580() As String
        Get
            Return ResourceManager.GetString("R24580", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24581() As String
        Get
            Return ResourceManager.GetString("R24581", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24582() As String
        Get
            Return ResourceManager.GetString("R24582", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24583() As String
        Get
            Return ResourceManager.GetString("R24583", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24584() As String
        Get
            Return ResourceManager.GetString("R24584", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24585() As String
        Get
            Return ResourceManager.GetString("R24585", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24586() As String
        Get
            Return ResourceManager.GetString("R24586", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24587() As String
        Get
            Return ResourceManager.GetString("R24587", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24588() As String
        Get
            Return ResourceManager.GetString("R24588", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24589() As String
        Get
            Return ResourceManager.GetString("R24589", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24590() As String
        Get
            Return ResourceManager.GetString("R24590", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24591() As String
        Get
            Return ResourceManager.GetString("R24591", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24592() As String
        Get
            Return ResourceManager.GetString("R24592", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24593() As String
        Get
            Return ResourceManager.GetString("R24593", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24594() As String
        Get
            Return ResourceManager.GetString("R24594", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24595() As String
        Get
            Return ResourceManager.GetString("R24595", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24596() As String
        Get
            Return ResourceManager.GetString("R24596", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24597() As String
        Get
            Return ResourceManager.GetString("R24597", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24598() As String
        Get
            Return ResourceManager.GetString("R24598", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR24599() As String
        Get
            Return ResourceManager.GetString("R24599", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR25() As String
        Get
            Return ResourceManager.GetString("R25", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR26() As String
        Get
            Return ResourceManager.GetString("R26", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR27() As String
        Get
            Return ResourceManager.GetString("R27", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28() As String
        Get
            Return ResourceManager.GetString("R28", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28800() As String
        Get
            Return ResourceManager.GetString("R28800", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28801() As String
        Get
            Return ResourceManager.GetString("R28801", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28802() As String
        Get
            Return ResourceManager.GetString("R28802", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28803() As String
        Get
            Return ResourceManager.GetString("R28803", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28804() As String
        Get
            Return ResourceManager.GetString("R28804", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28805() As String
        Get
            Return ResourceManager.GetString("R28805", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28806() As String
        Get
            Return ResourceManager.GetString("R28806", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28807() As String
        Get
            Return ResourceManager.GetString("R28807", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28808() As String
        Get
            Return ResourceManager.GetString("R28808", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28809() As String
        Get
            Return ResourceManager.GetString("R28809", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28810() As String
        Get
            Return ResourceManager.GetString("R28810", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28811() As String
        Get
            Return ResourceManager.GetString("R28811", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28812() As String
        Get
            Return ResourceManager.GetString("R28812", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28813() As String
        Get
            Return ResourceManager.GetString("R28813", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28814() As String
        Get
            Return ResourceManager.GetString("R28814", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28815() As String
        Get
            Return ResourceManager.GetString("R28815", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28816() As String
        Get
            Return ResourceManager.GetString("R28816", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28817() As String
        Get
            Return ResourceManager.GetString("R28817", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28818() As String
        Get
            Return ResourceManager.GetString("R28818", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28819() As String
        Get
            Return ResourceManager.GetString("R28819", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28820() As String
        Get
            Return ResourceManager.GetString("R28820", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28821() As String
        Get
            Return ResourceManager.GetString("R28821", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28822() As String
        Get
            Return ResourceManager.GetString("R28822", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28823() As String
        Get
            Return ResourceManager.GetString("R28823", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28824() As String
        Get
            Return ResourceManager.GetString("R28824", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28825() As String
        Get
            Return ResourceManager.GetString("R28825", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28826() As String
        Get
            Return ResourceManager.GetString("R28826", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28827() As String
        Get
            Return ResourceManager.GetString("R28827", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28828() As String
        Get
            Return ResourceManager.GetString("R28828", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28829() As String
        Get
            Return ResourceManager.GetString("R28829", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28830() As String
        Get
            Return ResourceManager.GetString("R28830", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28831() As String
        Get
            Return ResourceManager.GetString("R28831", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28832() As String
        Get
            Return ResourceManager.GetString("R28832", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28833() As String
        Get
            Return ResourceManager.GetString("R28833", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28834() As String
        Get
            Return ResourceManager.GetString("R28834", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28835() As String
        Get
            Return ResourceManager.GetString("R28835", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28836() As String
        Get
            Return ResourceManager.GetString("R28836", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28837() As String
        Get
            Return ResourceManager.GetString("R28837", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28838() As String
        Get
            Return ResourceManager.GetString("R28838", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28839() As String
        Get
            Return ResourceManager.GetString("R28839", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28840() As String
        Get
            Return ResourceManager.GetString("R28840", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28841() As String
        Get
            Return ResourceManager.GetString("R28841", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28842() As String
        Get
            Return ResourceManager.GetString("R28842", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28843() As String
        Get
            Return ResourceManager.GetString("R28843", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28844() As String
        Get
            Return ResourceManager.GetString("R28844", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28845() As String
        Get
            Return ResourceManager.GetString("R28845", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28846() As String
        Get
            Return ResourceManager.GetString("R28846", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28847() As String
        Get
            Return ResourceManager.GetString("R28847", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28848() As String
        Get
            Return ResourceManager.GetString("R28848", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28849() As String
        Get
            Return ResourceManager.GetString("R28849", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28850() As String
        Get
            Return ResourceManager.GetString("R28850", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28851() As String
        Get
            Return ResourceManager.GetString("R28851", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28852() As String
        Get
            Return ResourceManager.GetString("R28852", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28853() As String
        Get
            Return ResourceManager.GetString("R28853", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28854() As String
        Get
            Return ResourceManager.GetString("R28854", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28855() As String
        Get
            Return ResourceManager.GetString("R28855", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28856() As String
        Get
            Return ResourceManager.GetString("R28856", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28857() As String
        Get
            Return ResourceManager.GetString("R28857", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28858() As String
        Get
            Return ResourceManager.GetString("R28858", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28859() As String
        Get
            Return ResourceManager.GetString("R28859", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28860() As String
        Get
            Return ResourceManager.GetString("R28860", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28861() As String
        Get
            Return ResourceManager.GetString("R28861", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28862() As String
        Get
            Return ResourceManager.GetString("R28862", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28863() As String
        Get
            Return ResourceManager.GetString("R28863", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28864() As String
        Get
            Return ResourceManager.GetString("R28864", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28865() As String
        Get
            Return ResourceManager.GetString("R28865", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28866() As String
        Get
            Return ResourceManager.GetString("R28866", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28867() As String
        Get
            Return ResourceManager.GetString("R28867", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28868() As String
        Get
            Return ResourceManager.GetString("R28868", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28869() As String
        Get
            Return ResourceManager.GetString("R28869", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28870() As String
        Get
            Return ResourceManager.GetString("R28870", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28871() As String
        Get
            Return ResourceManager.GetString("R28871", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28872() As String
        Get
            Return ResourceManager.GetString("R28872", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR28873() As String
        Get
            Return ResourceManager.GetString("R28873", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR29() As String
        Get
            Return ResourceManager.GetString("R29", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3() As String
        Get
            Return ResourceManager.GetString("R3", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR30() As String
        Get
            Return ResourceManager.GetString("R30", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31() As String
        Get
            Return ResourceManager.GetString("R31", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3100() As String
        Get
            Return ResourceManager.GetString("R3100", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3101() As String
        Get
            Return ResourceManager.GetString("R3101", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3102() As String
        Get
            Return ResourceManager.GetString("R3102", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3103() As String
        Get
            Return ResourceManager.GetString("R3103", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3104() As String
        Get
            Return ResourceManager.GetString("R3104", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3105() As String
        Get
            Return ResourceManager.GetString("R3105", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3106() As String
        Get
            Return ResourceManager.GetString("R3106", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3107() As String
        Get
            Return ResourceManager.GetString("R3107", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3108() As String
        Get
            Return ResourceManager.GetString("R3108", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3109() As String
        Get
            Return ResourceManager.GetString("R3109", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3110() As String
        Get
            Return ResourceManager.GetString("R3110", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31101() As String
        Get
            Return ResourceManager.GetString("R31101", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31102() As String
        Get
            Return ResourceManager.GetString("R31102", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31103() As String
        Get
            Return ResourceManager.GetString("R31103", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31104() As String
        Get
            Return ResourceManager.GetString("R31104", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR31105() As String
        Get
            Return ResourceManager.GetString("R31105", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3111() As String
        Get
            Return ResourceManager.GetString("R3111", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3112() As String
        Get
            Return ResourceManager.GetString("R3112", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3113() As String
        Get
            Return ResourceManager.GetString("R3113", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3114() As String
        Get
            Return ResourceManager.GetString("R3114", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3115() As String
        Get
            Return ResourceManager.GetString("R3115", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3116() As String
        Get
            Return ResourceManager.GetString("R3116", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3117() As String
        Get
            Return ResourceManager.GetString("R3117", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3118() As String
        Get
            Return ResourceManager.GetString("R3118", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3119() As String
        Get
            Return ResourceManager.GetString("R3119", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3120() As String
        Get
            Return ResourceManager.GetString("R3120", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3121() As String
        Get
            Return ResourceManager.GetString("R3121", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3122() As String
        Get
            Return ResourceManager.GetString("R3122", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3123() As String
        Get
            Return ResourceManager.GetString("R3123", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3124() As String
        Get
            Return ResourceManager.GetString("R3124", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3125() As String
        Get
            Return ResourceManager.GetString("R3125", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR3126() As String
        Get
            Return ResourceManager.GetString("R3126", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR32() As String
        Get
            Return ResourceManager.GetString("R32", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR33() As String
        Get
            Return ResourceManager.GetString("R33", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR34() As String
        Get
            Return ResourceManager.GetString("R34", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR35() As String
        Get
            Return ResourceManager.GetString("R35", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR36() As String
        Get
            Return ResourceManager.GetString("R36", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR37() As String
        Get
            Return ResourceManager.GetString("R37", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR38() As String
        Get
            Return ResourceManager.GetString("R38", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR39() As String
        Get
            Return ResourceManager.GetString("R39", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR4() As String
        Get
            Return ResourceManager.GetString("R4", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40() As String
        Get
            Return ResourceManager.GetString("R40", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40700() As String
        Get
            Return ResourceManager.GetString("R40700", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40701() As String
        Get
            Return ResourceManager.GetString("R40701", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40702() As String
        Get
            Return ResourceManager.GetString("R40702", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40703() As String
        Get
            Return ResourceManager.GetString("R40703", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40704() As String
        Get
            Return ResourceManager.GetString("R40704", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40705() As String
        Get
            Return ResourceManager.GetString("R40705", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40706() As String
        Get
            Return ResourceManager.GetString("R40706", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40707() As String
        Get
            Return ResourceManager.GetString("R40707", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40708() As String
        Get
            Return ResourceManager.GetString("R40708", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40709() As String
        Get
            Return ResourceManager.GetString("R40709", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40710() As String
        Get
            Return ResourceManager.GetString("R40710", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40711() As String
        Get
            Return ResourceManager.GetString("R40711", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40712() As String
        Get
            Return ResourceManager.GetString("R40712", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40713() As String
        Get
            Return ResourceManager.GetString("R40713", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40714() As String
        Get
            Return ResourceManager.GetString("R40714", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40715() As String
        Get
            Return ResourceManager.GetString("R40715", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40716() As String
        Get
            Return ResourceManager.GetString("R40716", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40717() As String
        Get
            Return ResourceManager.GetString("R40717", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40718() As String
        Get
            Return ResourceManager.GetString("R40718", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR40719() As String
        Get
            Return ResourceManager.GetString("R40719", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR41() As String
        Get
            Return ResourceManager.GetString("R41", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR42() As String
        Get
            Return ResourceManager.GetString("R42", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR43() As String
        Get
            Return ResourceManager.GetString("R43", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR44() As String
        Get
            Return ResourceManager.GetString("R44", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR45() As String
        Get
            Return ResourceManager.GetString("R45", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR46() As String
        Get
            Return ResourceManager.GetString("R46", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR47() As String
        Get
            Return ResourceManager.GetString("R47", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR48() As String
        Get
            Return ResourceManager.GetString("R48", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR49() As String
        Get
            Return ResourceManager.GetString("R49", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR5() As String
        Get
            Return ResourceManager.GetString("R5", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR50() As String
        Get
            Return ResourceManager.GetString("R50", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR51() As String
        Get
            Return ResourceManager.GetString("R51", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR52() As String
        Get
            Return ResourceManager.GetString("R52", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR53() As String
        Get
            Return ResourceManager.GetString("R53", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR54() As String
        Get
            Return ResourceManager.GetString("R54", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR55() As String
        Get
            Return ResourceManager.GetString("R55", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR56() As String
        Get
            Return ResourceManager.GetString("R56", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR57() As String
        Get
            Return ResourceManager.GetString("R57", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR578() As String
        Get
            Return ResourceManager.GetString("R578", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR58() As String
        Get
            Return ResourceManager.GetString("R58", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR59() As String
        Get
            Return ResourceManager.GetString("R59", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR6() As String
        Get
            Return ResourceManager.GetString("R6", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR60() As String
        Get
            Return ResourceManager.GetString("R60", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR600() As String
        Get
            Return ResourceManager.GetString("R600", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR601() As String
        Get
            Return ResourceManager.GetString("R601", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR602() As String
        Get
            Return ResourceManager.GetString("R602", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR603() As String
        Get
            Return ResourceManager.GetString("R603", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR61() As String
        Get
            Return ResourceManager.GetString("R61", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR62() As String
        Get
            Return ResourceManager.GetString("R62", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR63() As String
        Get
            Return ResourceManager.GetString("R63", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR64() As String
        Get
            Return ResourceManager.GetString("R64", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR65() As String
        Get
            Return ResourceManager.GetString("R65", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR66() As String
        Get
            Return ResourceManager.GetString("R66", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR661() As String
        Get
            Return ResourceManager.GetString("R661", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR664() As String
        Get
            Return ResourceManager.GetString("R664", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR665() As String
        Get
            Return ResourceManager.GetString("R665", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR666() As String
        Get
            Return ResourceManager.GetString("R666", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR667() As String
        Get
            Return ResourceManager.GetString("R667", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR668() As String
        Get
            Return ResourceManager.GetString("R668", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR669() As String
        Get
            Return ResourceManager.GetString("R669", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR67() As String
        Get
            Return ResourceManager.GetString("R67", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR670() As String
        Get
            Return ResourceManager.GetString("R670", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR671() As String
        Get
            Return ResourceManager.GetString("R671", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR672() As String
        Get
            Return ResourceManager.GetString("R672", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR673() As String
        Get
            Return ResourceManager.GetString("R673", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR674() As String
        Get
            Return ResourceManager.GetString("R674", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR675() As String
        Get
            Return ResourceManager.GetString("R675", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR676() As String
        Get
            Return ResourceManager.GetString("R676", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR677() As String
        Get
            Return ResourceManager.GetString("R677", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR678() As String
        Get
            Return ResourceManager.GetString("R678", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR679() As String
        Get
            Return ResourceManager.GetString("R679", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR68() As String
        Get
            Return ResourceManager.GetString("R68", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR680() As String
        Get
            Return ResourceManager.GetString("R680", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR681() As String
        Get
            Return ResourceManager.GetString("R681", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR682() As String
        Get
            Return ResourceManager.GetString("R682", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR683() As String
        Get
            Return ResourceManager.GetString("R683", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR684() As String
        Get
            Return ResourceManager.GetString("R684", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR685() As String
        Get
            Return ResourceManager.GetString("R685", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR686() As String
        Get
            Return ResourceManager.GetString("R686", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR687() As String
        Get
            Return ResourceManager.GetString("R687", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR688() As String
        Get
            Return ResourceManager.GetString("R688", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR689() As String
        Get
            Return ResourceManager.GetString("R689", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR69() As String
        Get
            Return ResourceManager.GetString("R69", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR690() As String
        Get
            Return ResourceManager.GetString("R690", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR691() As String
        Get
            Return ResourceManager.GetString("R691", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR692() As String
        Get
            Return ResourceManager.GetString("R692", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR693() As String
        Get
            Return ResourceManager.GetString("R693", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR694() As String
        Get
            Return ResourceManager.GetString("R694", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR695() As String
        Get
            Return ResourceManager.GetString("R695", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR696() As String
        Get
            Return ResourceManager.GetString("R696", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR697() As String
        Get
            Return ResourceManager.GetString("R697", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR7() As String
        Get
            Return ResourceManager.GetString("R7", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR70() As String
        Get
            Return ResourceManager.GetString("R70", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR71() As String
        Get
            Return ResourceManager.GetString("R71", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR711() As String
        Get
            Return ResourceManager.GetString("R711", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR712() As String
        Get
            Return ResourceManager.GetString("R712", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR713() As String
        Get
            Return ResourceManager.GetString("R713", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR72() As String
        Get
            Return ResourceManager.GetString("R72", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR73() As String
        Get
            Return ResourceManager.GetString("R73", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR74() As String
        Get
            Return ResourceManager.GetString("R74", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR75() As String
        Get
            Return ResourceManager.GetString("R75", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR8() As String
        Get
            Return ResourceManager.GetString("R8", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR8302() As String
        Get
            Return ResourceManager.GetString("R8302", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR9() As String
        Get
            Return ResourceManager.GetString("R9", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR98() As String
        Get
            Return ResourceManager.GetString("R98", currentCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextR99() As String
        Get
            Return ResourceManager.GetString("R99", currentCulture)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property RecordsMoreRecordsMenuIcon24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("RecordsMoreRecordsMenu_24", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property RecordsMoreRecordsMenuIcon32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("RecordsMoreRecordsMenu_32", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property RedoIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Redo_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property ReviewAllowUsersToEditRangesIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ReviewAllowUsersToEditRanges_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property ServerConnectionIcon24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ServerConnection_24", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property ServerConnectionIcon32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ServerConnection_32", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableColumnsDeleteIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableColumnsDelete_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableColumnsInsertLeftExcelIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableColumnsInsertLeftExcel_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableDesignIcon24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableDesign_24", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableDesignIcon32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableDesign_32", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableInsertIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableInsert_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableOfContentsUpdateIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableOfContentsUpdate_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableRowsDeleteIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableRowsDelete_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property TableRowsInsertWordIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TableRowsInsertWord_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property UndoIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Undo_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property UnmergeCellsIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("UnmergeCells_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property WindowNewIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("WindowNew_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  查找 System.Drawing.Bitmap 类型的本地化资源。
    '''</summary>
    Friend Shared ReadOnly Property WindowSaveWorkspaceIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("WindowSaveWorkspace_16", currentCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
