' Code-behind for a WPF view derived from ViewBase; its constructor builds the controls declared
' in the matching XAML.
Imports System.Windows
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI


Namespace SAP2000UI
Public Class TendonLayoutDataView
    Inherits ZENLELIX.Core.UI.ViewBase


    Private Sub ComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)


    End Sub

    ''' <summary>
    ''' InitializeComponent must run before anything touches the XAML-declared elements.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub


    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

    End Sub


End Class
End Namespace
