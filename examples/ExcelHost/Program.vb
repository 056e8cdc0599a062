' Does Excel's part and no more: creates Excel and the add-in by ProgId, connects the add-in, asks
' for its ribbon, hands it the ribbon, and asks the ribbon's callbacks, printing what comes back.
' Argument: Excel's version (default 16.0; 12.0 is Excel 2007).
Imports Microsoft.Office.Core

Module Program
    Sub Main(ByVal args As String())
        Dim xl As Object = CreateObject("Excel.Application")
        If args.Length > 0 Then xl.Version = args(0)
        Dim addIn As Object = CreateObject("ESClient10.Connect")
        Dim custom As Array = New Object() {}
        CType(addIn, Extensibility.IDTExtensibility2).OnConnection(xl, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, custom)

        Console.WriteLine("== GetCustomUI (Excel " & xl.Version & ")")
        Console.WriteLine(CType(addIn, IRibbonExtensibility).GetCustomUI("Microsoft.Excel.Workbook"))

        Dim ribbon As New Excel.Ribbon()
        addIn.onLoad(ribbon)
        Console.WriteLine("== onLoad")
        For Each made As String In ribbon.Calls
            Console.WriteLine("ribbon: " & made)
        Next
        For Each keys As String In xl.SentKeys
            Console.WriteLine("keys sent: " & keys)
        Next

        For Each menuId As String In {"TopMenu_2", "TopMenu_3"}
            Console.WriteLine("== getContent " & menuId)
            Console.WriteLine(addIn.getContent(New Excel.RibbonControl(menuId)))
        Next

        Console.WriteLine("== getLabel / getVisible")
        For Each controlId As String In {"Menu_1", "Menu_29", "Bar_2", "Sht_0"}
            Dim control As New Excel.RibbonControl(controlId)
            Console.WriteLine(controlId & ": " & addIn.getLabel(control) & ", visible " & addIn.getVisible(control))
        Next
    End Sub
End Module
