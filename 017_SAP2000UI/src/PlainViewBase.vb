Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports ZENLELIX.Core.UI
Namespace SAP2000UI
''' <summary>
''' A view in its plainest working form: a text box for each value the view model offers (bound through
''' the view model's SetTextBox, as the program's views bind theirs), a choice list for each name that the
''' view model keeps a list of names for, a button for each of its commands, the controls that the view
''' model looks up in its view, the other properties in a property grid, and an OK and a Cancel button
''' bound to the view model's OKCommand and CancelCommand.
''' </summary>
Public MustInherit Class PlainViewBase
    Inherits ZENLELIX.Core.UI.ViewBase

    ''' <summary>The properties of the view model that have a control of their own, left out of the grid.</summary>
    Private ReadOnly _Shown As New List(Of String)
    Private ReadOnly _Controls As New StackPanel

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
        DockPanel.SetDock(_Controls, Dock.Top)
        panel.Children.Add(_Controls)
        Dim commands As New WrapPanel With {.MaxWidth = 420}
        DockPanel.SetDock(commands, Dock.Top)
        panel.Children.Add(commands)
        Dim grid As New Forms.PropertyGrid With {.ToolbarVisible = False}
        panel.Children.Add(New Forms.Integration.WindowsFormsHost With {.Child = grid, .Width = 420, .Height = 360})
        AddHandler DataContextChanged, Sub() grid.SelectedObject = New PropertiesLeftToGrid(DataContext, _Shown)
        Content = panel

        Dim viewModel As Object = TextBoxBinding.CurrentObject
        If viewModel Is Nothing Then Exit Sub
        Dim properties As Reflection.PropertyInfo() = viewModel.GetType().GetProperties()
        _Shown.AddRange(From p In properties Where GetType(ZENLELIX.Core.UI.ViewModelBase.cValueBase).IsAssignableFrom(p.PropertyType) Select p.Name)
        ' A choice list for each selected name: SelectedXxxName is chosen from XxxNameList, or else from the
        ' longest name list whose words it holds in order (SelectedCSysForGravityName from CSysNameList,
        ' SelectedDisplCaseName from CaseNameList); CurrentName from Name.
        Dim nameLists As List(Of String) = (From p In properties Where p.PropertyType Is GetType(List(Of String)) Select p.Name).ToList()
        For Each oneProperty As Reflection.PropertyInfo In properties
            If oneProperty.PropertyType Is GetType(String) AndAlso oneProperty.CanWrite AndAlso (oneProperty.Name.StartsWith("Selected") OrElse oneProperty.Name = "CurrentName") Then
                Dim key As String = If(oneProperty.Name = "CurrentName", "Name", oneProperty.Name.Substring(8))
                Dim listName As String = nameLists.FirstOrDefault(Function(l) l = If(oneProperty.Name = "CurrentName", key, key & "List"))
                If listName Is Nothing Then listName = nameLists.Where(Function(l) l.Length > 8 AndAlso l.EndsWith("NameList") AndAlso WordsInOrder(l.Substring(0, l.Length - 8), key)).OrderByDescending(Function(l) l.Length).FirstOrDefault()
                If listName IsNot Nothing Then AddChoiceList(listName, oneProperty.Name)
            End If
        Next
        ' A button for each command; XxxCommand is tagged "IsXxxButton", as the program's views tag theirs.
        For Each oneProperty As Reflection.PropertyInfo In properties
            Dim commandName As String = oneProperty.Name.Replace("Command", "")
            If GetType(Input.ICommand).IsAssignableFrom(oneProperty.PropertyType) AndAlso Not _Shown.Contains(oneProperty.Name) AndAlso
               commandName <> "OK" AndAlso commandName <> "Cancel" AndAlso Not commandName.StartsWith("OnEnterKeyPressed") Then
                Dim commandButton As New Button With {.Content = commandName, .Tag = "Is" & commandName & "Button", .MinWidth = 75, .Margin = New Thickness(3)}
                commandButton.SetBinding(Button.CommandProperty, New Binding(oneProperty.Name))
                commands.Children.Add(commandButton)
                _Shown.Add(oneProperty.Name)
            End If
        Next
    End Sub

    ''' <summary>Whether the words of part (CSysName: C, Sys, Name) stand in whole in the same order.</summary>
    Private Shared Function WordsInOrder(ByVal part As String, ByVal whole As String) As Boolean
        Dim at As Integer = 0
        For Each word As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(part, "[A-Z][a-z0-9]*")
            at = whole.IndexOf(word.Value, at, StringComparison.Ordinal)
            If at < 0 Then Return False
            at += word.Length
        Next
        Return True
    End Function

    ''' <summary>A control that the view model binds or looks up in its view, under a label.</summary>
    Protected Sub AddControl(ByVal label As String, ByVal control As FrameworkElement, ParamArray ByVal boundProperties As String())
        If label IsNot Nothing Then _Controls.Children.Add(New Label With {.Content = label, .Padding = New Thickness(0, 3, 0, 0)})
        _Controls.Children.Add(control)
        _Shown.AddRange(boundProperties)
    End Sub

    ''' <summary>A choice list of the names of a name list, its selected item bound to the selected name.</summary>
    Protected Sub AddChoiceList(ByVal listName As String, ByVal selectedName As String)
        Dim choices As New ComboBox
        choices.SetBinding(ItemsControl.ItemsSourceProperty, New Binding(listName))
        choices.SetBinding(Primitives.Selector.SelectedItemProperty, New Binding(selectedName) With {.Mode = BindingMode.TwoWay})
        AddControl(selectedName, choices, listName, selectedName)
    End Sub

End Class

''' <summary>
''' The view model as the property grid shows it: without the properties that have a control in the view.
''' </summary>
Friend Class PropertiesLeftToGrid
    Inherits CustomTypeDescriptor

    Private ReadOnly _ViewModel As Object
    Private ReadOnly _Shown As List(Of String)

    Public Sub New(ByVal viewModel As Object, ByVal shown As List(Of String))
        MyBase.New(TypeDescriptor.GetProvider(viewModel).GetTypeDescriptor(viewModel))
        _ViewModel = viewModel
        _Shown = shown
    End Sub

    Public Overrides Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Return New PropertyDescriptorCollection(MyBase.GetProperties(attributes).Cast(Of PropertyDescriptor)().Where(Function(p) Not _Shown.Contains(p.Name)).ToArray())
    End Function

    Public Overrides Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object
        Return _ViewModel
    End Function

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
