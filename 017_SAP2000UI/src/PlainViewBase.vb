Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports ZENLELIX.Core.UI.WindowsForms.Toolkit
Namespace SAP2000UI
''' <summary>
''' A view in its plainest working form: the properties its view model offers, in a property grid,
''' above an OK and a Cancel button bound to the view model's OKCommand and CancelCommand.
''' </summary>
Public MustInherit Class PlainViewBase
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()
        Title = [GetType]().Name
        Dim panel As New DockPanel With {.Margin = New Thickness(6)}
        Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
        DockPanel.SetDock(buttons, Dock.Bottom)
        Dim okButton As New Button With {.Content = "OK", .Tag = "IsOKButton", .IsDefault = True, .MinWidth = 75, .Margin = New Thickness(3)}
        okButton.SetBinding(Button.CommandProperty, New Binding("OKCommand"))
        Dim cancelButton As New Button With {.Content = "Cancel", .IsCancel = True, .MinWidth = 75, .Margin = New Thickness(3)}
        cancelButton.SetBinding(Button.CommandProperty, New Binding("CancelCommand"))
        buttons.Children.Add(okButton)
        buttons.Children.Add(cancelButton)
        panel.Children.Add(buttons)
        panel.Children.Add(New ControlHost With {.ControlType = GetType(AdvancedLocalAxesAssignControl), .Width = 420, .Height = 360})
        Content = panel
    End Sub

End Class
End Namespace
