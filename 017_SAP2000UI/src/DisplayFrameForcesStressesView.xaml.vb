' Code-behind for a view whose layout comes from its designer markup; once the ViewBase loaded
' hook runs, it clears every size bound so the view takes its size from its content.
Imports ZENLELIX.Core.UI
Imports System.Windows
Imports System.Windows.Input

Namespace SAP2000UI
Public Class DisplayFrameForcesStressesView
    Inherits ViewBase

    ' *********************************************************************
    '  Public Methods
    ' *********************************************************************
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    ' *********************************************************************
    '  Protected Methods
    ' *********************************************************************
    Protected Overrides Sub AdditionalItemsForLoadedEvent(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Zero minimums and infinite maximums remove any size limits set earlier, so the content
        ' alone decides the starting width and height.
        MinWidth = 0
        MinHeight = 0
        MaxWidth = Double.PositiveInfinity
        MaxHeight = Double.PositiveInfinity
        ResizeMode = ResizeMode.CanResize
        SizeToContent = SizeToContent.WidthAndHeight
    End Sub

#Region " Mouse event handlers"
#End Region

End Class

End Namespace
