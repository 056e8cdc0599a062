''' <summary>
''' Set by the start (Connect.OnConnection) from Excel's version and the add-in's settings.
''' </summary>
Module Globals
    ''' <summary>Excel 2010 or later: the 2009/07 ribbon format with context menus.</summary>
    Public g_bApplyMSO2010Format As Boolean
    ''' <summary>Icons come from the add-in's resources through getImage instead of imageMso.</summary>
    Public g_bApplyOldImage As Boolean
End Module
