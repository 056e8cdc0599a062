' Stand-in for MetroFramework (MetroModernUI), the forms library the add-in's windows use; NuGet
' does not serve it here. Only what the add-in calls: MetroForm, MetroTextBox and its FontSize.
Imports System.Windows.Forms

Namespace MetroFramework
    Public Enum MetroTextBoxSize
        Small
        Medium
    End Enum
End Namespace

Namespace MetroFramework.Controls
    Public Class MetroTextBox
        Inherits TextBox
        Public Property FontSize As MetroTextBoxSize
    End Class
End Namespace

Namespace MetroFramework.Forms
    Public Class MetroForm
        Inherits Form
    End Class
End Namespace
