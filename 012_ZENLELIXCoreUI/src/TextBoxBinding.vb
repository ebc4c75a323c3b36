' Attached string property for TextBox controls that passes each new value, with the text box, to
' the shared view model in CurrentObject, which must be set before the property is applied.
Imports System.Windows
Imports System.Windows.Controls

#Disable Warning IDE1006 ' Naming Styles
Public Class TextBoxBinding
#Enable Warning IDE1006 ' Naming Styles
    Public Shared CurrentObject As ViewModelBase
    Public Shared ReadOnly TextBoxBindingProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("TextBoxBindingProperty",
        GetType(String), GetType(TextBoxBinding),
         New UIPropertyMetadata("",
         New PropertyChangedCallback(AddressOf OnTextBoxBindingProperty)))

    Private Shared Sub OnTextBoxBindingProperty(sender As Object, e As DependencyPropertyChangedEventArgs)
        Dim textbox As TextBox = TryCast(sender, TextBox)
        If textbox Is Nothing Then
            Return
        End If
        ' A text box with any Tag is skipped, as is every change made while CurrentObject is
        ' Nothing; WPF raises this only on a real value change.
        If textbox.Tag IsNot Nothing Then Return
        If CurrentObject Is Nothing Then Return
        CurrentObject.SetTextBox(textbox, CType(e.NewValue, String))

    End Sub

    Public Shared Function GetTextBoxBindingProperty(obj As DependencyObject) As String
        Return CType(obj.GetValue(TextBoxBindingProperty), String)
    End Function

    Public Shared Sub SetTextBoxBindingProperty(obj As DependencyObject, value As String)
        obj.SetValue(TextBoxBindingProperty, value)
    End Sub
End Class
