Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Core

' The add-in keeps its state in shared members, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport
    ''' <summary>Starts the add-in as Excel does, with the tests' App.config and server.xml.</summary>
    Friend Function StartAddIn(Optional ByVal version As String = "16.0") As (AddIn As Connect, Xl As Excel.Application)
        Dim xl As Excel.Application = CreateObject("Excel.Application")
        xl.Version = version
        Dim addIn As Connect = CreateObject("ESClient10.Connect")
        addIn.OnConnection(xl, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, New Object() {})
        Return (addIn, xl)
    End Function

    ''' <summary>Points the session at a server data file holding these records.</summary>
    Friend Sub UseServer(ByVal records As String, Optional ByVal userId As Integer = 7)
        Dim file As String = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, "<server>" & records & "</server>")
        ConnState = New CESTypeConnState()
        ConnState.server = file
        ConnState.loginInfo.userId = userId
    End Sub

    ''' <summary>Runs the action and returns the texts of the message boxes it showed, closing each.</summary>
    Friend Function ShownMessages(ByVal action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                           f.Close()
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function

    Friend Function Ids(ByVal records As IEnumerable(Of ESRecord)) As String
        Return String.Join(",", records.Select(Function(r) r.Id))
    End Function
End Module
