' Base view whose FilterTextBox_TextChanged handler forwards the event to the data context when
' that is a ViewModelBaseSelectProperties; otherwise the event is ignored.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Namespace SAP2000UI
Public MustInherit Class ViewSelectBase
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()
    End Sub

    Protected Sub FilterTextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
        If TypeOf DataContext Is ViewModelBaseSelectProperties Then
            TryCast(DataContext, ViewModelBaseSelectProperties).FilterTextBox_TextChanged(sender, e)
        End If
    End Sub

End Class
End Namespace
