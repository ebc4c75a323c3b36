' Once loaded, clears the view's minimum width and height and leaves its height unbounded.
Namespace SAP2000UI
Public Class AssignFrameSectionsView

    Protected Overrides Sub AdditionalItemsForLoadedEvent(sender As Object, e As System.Windows.RoutedEventArgs)

        Me.MinWidth = 0
        Me.MinHeight = 0
        Me.MaxHeight = Double.PositiveInfinity

    End Sub

End Class
End Namespace
