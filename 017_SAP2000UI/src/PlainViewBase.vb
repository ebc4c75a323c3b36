Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.WindowsForms.Toolkit
Namespace SAP2000UI
''' <summary>
''' A view in its plainest working form: a text box for each value the view model offers (bound through
''' the view model's SetTextBox, as the program's views bind theirs), the other properties in a property
''' grid, and an OK and a Cancel button bound to the view model's OKCommand and CancelCommand.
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
        Dim values As New ValueBoxesPanel
        DockPanel.SetDock(values, Dock.Top)
        panel.Children.Add(values)
        panel.Children.Add(New ControlHost With {.ControlType = GetType(AdvancedLocalAxesAssignControl), .Width = 420, .Height = 360})
        Content = panel
    End Sub

End Class

''' <summary>
''' A text box for each value (cValueBase property) that the view model offers, bound through the view
''' model's SetTextBox as the program's views bind theirs. Made while GetView builds the view, when
''' TextBoxBinding.CurrentObject is the view model.
''' </summary>
Public Class ValueBoxesPanel
    Inherits StackPanel

    Public Sub New()
        Dim viewModel As Object = TextBoxBinding.CurrentObject
        If viewModel Is Nothing Then Exit Sub
        For Each oneProperty As Reflection.PropertyInfo In viewModel.GetType().GetProperties()
            If GetType(ZENLELIX.Core.UI.ViewModelBase.cValueBase).IsAssignableFrom(oneProperty.PropertyType) Then
                Children.Add(New Label With {.Content = oneProperty.Name, .Padding = New Thickness(0, 3, 0, 0)})
                Dim valueBox As New TextBox
                Children.Add(valueBox)
                TextBoxBinding.SetTextBoxBindingProperty(valueBox, oneProperty.Name)
            End If
        Next
    End Sub

End Class
End Namespace
