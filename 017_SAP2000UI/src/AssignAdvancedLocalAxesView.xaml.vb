Imports System.Windows

Namespace SAP2000UI
''' <summary>
''' Window that hosts the Windows Forms advanced local axes control, docked at the top.
''' </summary>
Public Class AssignAdvancedLocalAxesView

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub AdditionalItemsForLoadedEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)

        ' Set MinWidth to 0 so that window size can be set using SizeToContent property
        Me.MinWidth = 0

    End Sub

End Class
End Namespace
