Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data

Namespace SAP2000UI.ViewModels
''' <summary>
''' The cell editor of the hinge grid: a number in a text box with up and down buttons that step it
''' by one.
''' </summary>
Public Class NumericUpDownEditor
    Inherits DockPanel

    ''' <summary>
    ''' Integer with default 0; BindsTwoWayByDefault lets a hinge grid binding on Value write the
    ''' stepped number back without naming a mode.
    ''' </summary>
    Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Integer), GetType(NumericUpDownEditor), New FrameworkPropertyMetadata(0, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

    Public Sub New()
        Dim buttons As New StackPanel
        ' The button column is added before the text box because a DockPanel fills its last child,
        ' so the text box takes the width left of the buttons.
        DockPanel.SetDock(buttons, Dock.Right)
        Dim upButton As New RepeatButton With {.Content = "+", .Padding = New Thickness(2, 0, 2, 0)}
        Dim downButton As New RepeatButton With {.Content = "-", .Padding = New Thickness(2, 0, 2, 0)}
        ' RepeatButton keeps raising Click while held, so holding + adds one per repeat.
        AddHandler upButton.Click, Sub() Value += 1
        AddHandler downButton.Click, Sub() Value -= 1
        buttons.Children.Add(upButton)
        buttons.Children.Add(downButton)
        Children.Add(buttons)
        Dim valueBox As New TextBox
        ' Typed text reaches Value when the box loses focus, the default for TextBox.Text; text
        ' that is not an Integer fails conversion and leaves Value unchanged.
        valueBox.SetBinding(TextBox.TextProperty, New Binding("Value") With {.Source = Me, .Mode = BindingMode.TwoWay})
        Children.Add(valueBox)
    End Sub

    Public Property Value As Integer
        Get
            Return CInt(GetValue(ValueProperty))
        End Get
        Set(value As Integer)
            SetValue(ValueProperty, value)
        End Set
    End Property

End Class
End Namespace
