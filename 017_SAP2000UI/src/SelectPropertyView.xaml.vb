' Code-behind whose constructor only loads the view's XAML markup via InitializeComponent.
Namespace SAP2000UI
Partial Public Class SelectPropertyView

    Public Sub New()
        MyBase.New
        InitializeComponent()
    End Sub

End Class
End Namespace
