Namespace SAP2000UI
''' <summary>
''' Code-behind for picking tendon locations; its controls are declared in XAML.
''' </summary>
Public Class TendonPickDataView
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
End Class
End Namespace
