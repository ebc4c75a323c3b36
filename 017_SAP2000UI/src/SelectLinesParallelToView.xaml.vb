' Code-behind view that loads its XAML, then on load drops minimum sizes and removes the height
' cap.
Namespace SAP2000UI
Partial Public Class SelectLinesParallelToView
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()
        MyBase.New
        InitializeComponent()
    End Sub

    Protected Overrides Sub AdditionalItemsForLoadedEvent(sender As Object, e As System.Windows.RoutedEventArgs)
        Me.MinWidth = 0
        Me.MinHeight = 0
        Me.MaxHeight = Double.PositiveInfinity
    End Sub

End Class
End Namespace
