Imports System.Windows

Namespace SAP2000UI
Public Class AssignAreaJointOffsetOverwritesByPointsTabularView

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Me_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) _
        Handles Me.Loaded

        'Hides the spreadsheet columns using the number of selected objects
        For i As Integer = 2 To datGrid.Columns.Count - 1
            ' Columns 0 and 1 always stay visible; with 3 selected objects, columns 2 to 4 show
            ' and the rest collapse.
            If i > SAPData.NumberSelectedAreaObjects + 1 Then
                datGrid.Columns(i).Visibility = Visibility.Collapsed
            End If
        Next

    End Sub

End Class
End Namespace
