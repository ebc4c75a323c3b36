' ViewBase-derived code-behind whose constructor only loads its XAML via InitializeComponent.
Namespace SAP2000UI
Partial Public Class SetLimitsView
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()
        MyBase.New
        InitializeComponent()
    End Sub

End Class
End Namespace
