' Attached string property for DataGrid template columns that forwards each new value, together
' with the column, to a shared view model. CurrentObject must be assigned before XAML sets the
' property, or the change is dropped.
Imports System.Windows
Imports System.Windows.Controls

Public Class DataGridColumnBinding
    Public Shared CurrentObject As ViewModelBase
    Public Shared ReadOnly DataGridColumnBindingProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("DataGridColumnBindingProperty",
        GetType(String), GetType(DataGridColumnBinding),
         New UIPropertyMetadata("",
         New PropertyChangedCallback(AddressOf OnDataGridColumnBindingProperty)))

    ''' <summary>
    ''' WPF calls this only when the value actually changes, so setting the default empty string
    ''' never reaches the view model; non-template columns are ignored.
    ''' </summary>
    Private Shared Sub OnDataGridColumnBindingProperty(sender As Object, e As DependencyPropertyChangedEventArgs)
        Dim column As DataGridTemplateColumn = TryCast(sender, DataGridTemplateColumn)
        If column Is Nothing Then
            Return
        End If
        If CurrentObject Is Nothing Then Return

        CurrentObject?.SetDataGridColumn(column, CType(e.NewValue, String), False)

    End Sub

    Public Shared Function GetDataGridColumnBindingProperty(obj As DependencyObject) As String
        Return CType(obj.GetValue(DataGridColumnBindingProperty), String)
    End Function

    Public Shared Sub SetDataGridColumnBindingProperty(obj As DependencyObject, value As String)
        obj.SetValue(DataGridColumnBindingProperty, value)
    End Sub
End Class
