''' <summary>表类型</summary>
Public Enum CESEnum_BookType
    ''' <summary>
    ''' BkNone is -1, so a zero-initialized value means BkGeneral, not none.
    ''' </summary>
    BkNone = -1
    BkGeneral = 0
    BkTmp = 1
    BkCase = 2
End Enum

Public Enum CESBorderWeight
    ''' <summary>
    ''' These numbers equal Excel's XlBorderWeight constants. Keep them unchanged, including -4138
    ''' for medium.
    ''' </summary>
    CESMedium = -4138
    CESHairline = 1
    CESThin = 2
    CESThick = 4
End Enum
''' <summary>
''' These numbers equal Excel's XlBordersIndex constants, which start at 5, not 0.
''' </summary>
Public Enum CESBordersIndex
    CESDiagonalDown = 5
    CESDiagonalUp = 6
    CESEdgeLeft = 7
    CESEdgeTop = 8
    CESEdgeBottom = 9
    CESEdgeRight = 10
    CESInsideVertical = 11
    CESInsideHorizontal = 12
End Enum
''' <summary>
''' These numbers equal Excel's XlDVType constants.
''' </summary>
Public Enum CESDVType
    'All values except xlValidateList use Operator and Formula1
    '(and Formula2 if between or not between). 
    'The list of valid values is stored in Formula1.
    'The data can come from a continuous range on a worksheet, 
    'an array of values separated by commas in a Microsoft Excel formula, 
    'or a defined Microsoft Excel constant.
    CESValidateInputOnly = 0 'Input, but no validation, this type must be with Operator and No Formula1
    CESValidateWholeNumber = 1
    CESValidateDecimal = 2
    CESValidateList = 3
    CESValidateDate = 4
    CESValidateTime = 5
    CESValidateTextLength = 6
    CESValidateCustom = 7
End Enum
Public Enum CESDVAlertStyle
    CESValidAlertStop = 1
    CESValidAlertWarning = 2
    CESValidAlertInformation = 3
End Enum

''' <summary>
''' 对象类型
''' </summary>
Public Enum CESAxisType
    ''' <summary>
    ''' These numbers equal Excel's XlAxisType constants, which start at 1.
    ''' </summary>
    CESCategory = 1
    CESValue = 2
    CESSeriesAxis = 3
End Enum

''' <summary>
''' These numbers equal Office's MsoBarPosition constants.
''' </summary>
Public Enum CESBarPosition
    CESBarLeft = 0
    CESBarTop = 1
    CESBarRight = 2
    CESBarBottom = 3
    CESBarFloating = 4
    CESBarPopup = 5
    CESBarMenuBar = 6
End Enum

''' <summary>
''' 枚举控件类型
''' </summary>
Public Enum CESControlType
    ''' <summary>
    ''' These numbers equal Office's MsoControlType constants, so gaps or renumbering would break
    ''' the match.
    ''' </summary>
    CESControlCustom = 0
    CESControlButton = 1
    CESControlEdit = 2
    CESControlDropdown = 3
    CESControlComboBox = 4
    CESControlButtonDropdown = 5
    CESControlSplitDropdown = 6
    CESControlOCXDropdown = 7
    CESControlGenericDropdown = 8
    CESControlGraphicDropdown = 9
    CESControlPopup = 10
    CESControlGraphicPopup = 11
    CESControlButtonPopup = 12
    CESControlSplitButtonPopup = 13
    CESControlSplitButtonMRUPopup = 14
    CESControlLabel = 15
    CESControlExpandingGrid = 16
    CESControlSplitExpandingGrid = 17
    CESControlGrid = 18
    CESControlGauge = 19
    CESControlGraphicCombo = 20
    ' Can only add items to the tool box (or New menu)
    ' using identifiers 21-33.  Special handling is
    ' provided for these identifiers in the ControlInfo
    ' Save and Load methods.
    CESControlPane = 21
    CESControlActiveX = 22
    CESControlSpinner = 23
    CESControlLabelEx = 24
    CESControlWorkPane = 25
    CESControlAutoCompleteCombo = 26
End Enum

''' <summary>
''' 枚举按钮类型
''' </summary>
Public Enum CESButtonStyle
    CESButtonAutomatic = 0
    CESButtonIcon = 1
    CESButtonCaption = 2
    CESButtonIconAndCaption = 3
    ' NOTE: A combination of CESButtonCaption and CESButtonIcon will be
    ' treated as an IconAndCaption
    CESButtonIconAndWrapCaption = 7
    CESButtonIconAndCaptionBelow = 11
    CESButtonWrapCaption = 14
    CESButtonIconAndWrapCaptionBelow = 15
End Enum

''' <summary>
''' The ribbon's dynamic menus; each value makes the id TopMenu_&lt;value&gt;.
''' </summary>
Public Enum CESEnum_TopMenu
    Design = 2
    Reports = 3
End Enum

''' <summary>
''' The add-in's menu entries; each value makes the id Menu_&lt;value&gt;.
''' </summary>
Public Enum CESEnum_MenuPara
    Help = 1
    TmpNew = 2
    TmpOpen = 3
    FillSelect = 4
    MyWork = 5
    TmpProp = 6
    TmpAuth = 7
    FldSingle = 8
    FldMulti = 9
    Table = 10
    Rule = 11
    OperationGroup = 12
    Workflow = 13
    PrtProp = 14
    CaseSave = 15
    ApplyRule = 16
    FillInsRow = 17
    FillDelRow = 18
    FillInsColumn = 19
    FillDelColumn = 20
    FillLink = 21
    FillPicture = 22
    FillDate = 23
    FillPopup = 24
    FillPrevPage = 25
    FillNextPage = 26
    FillTempSave = 27
    FillUntreadWI = 28
    FillPrint = 29
    FillMerge = 30
    FillUnMerge = 31
    FillRelatedDocs = 32
    GatherFingerprint = 33
End Enum

''' <summary>
''' 表格样式
''' </summary>
Public Enum CESEnum_TabStyle
    TabNone = 0
End Enum

''' <summary>
''' CAD文档类型
''' </summary>
Public Enum EsDocType
    Pro
    Auto
    VeryGoodEda
    Solidworks
End Enum
