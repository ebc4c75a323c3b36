' When the window loads, this asks the view model to set the current hinge info and lifts the size
' limits. It then applies the advanced-column layout. The same layout routine runs whenever the
' advanced checkbox is toggled: data-grid columns 4–7 and layout columns 4–7 are shown or hidden
' together.
Imports System.Windows
Imports System.Windows.Controls

Namespace SAP2000UI
Public Class AssignFrameHingesView

    ''' <summary>
    '''  Additional parameters for behavior of tabular view to inherit in subclasses.
    ''' </summary>
    Protected Overrides Sub AdditionalItemsForLoadedEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' TryCast gives Nothing for any other DataContext type, so the call is skipped instead of
        ' throwing.
        Dim vm As AssignFrameHingesViewModel = TryCast(DataContext, AssignFrameHingesViewModel)
        If vm IsNot Nothing Then vm.SetCurrentHingeInfo()
        MyBase.MinWidth = 0
        MyBase.MinHeight = 0
        MyBase.MaxWidth = Double.PositiveInfinity
        MyBase.MaxHeight = Double.PositiveInfinity
        MyBase.ResizeMode = ResizeMode.CanResize
        ' With the limits removed, the window can grow or shrink to fit as advanced columns appear
        ' or collapse.
        MyBase.SizeToContent = SizeToContent.WidthAndHeight
        UpdateAdvancedColumns()
    End Sub

    Private Sub UpdateAdvancedColumns() Handles chkAdvanced.Checked, chkAdvanced.Unchecked
        Dim s As Double = 0.0
        If chkAdvanced.IsChecked Then
            ' Only an eight-column grid is touched, so indexes 4–7 exist; the layout columns below
            ' change regardless.
            If Me.datGrid.Columns.Count = 8 Then
                Me.datGrid.Columns.Item(4).Visibility = Visibility.Visible
                Me.datGrid.Columns.Item(5).Visibility = Visibility.Visible
                Me.datGrid.Columns.Item(6).Visibility = Visibility.Visible
                Me.datGrid.Columns.Item(7).Visibility = Visibility.Visible
                For i As Integer = 0 To 7
                    ' The sum sets an explicit grid width, which only matches pixels when each
                    ' column width is absolute.
                    s = s + datGrid.Columns(i).Width.Value
                Next
                Me.datGrid.Width = s
            End If
            ' Turning advanced on adds 100 + 80 + 80 + 100 = 360 pixels of layout width.
            gridCol4.Width = New GridLength(100)
            gridCol5.Width = New GridLength(80)
            gridCol6.Width = New GridLength(80)
            gridCol7.Width = New GridLength(100)
        Else
            If Me.datGrid.Columns.Count = 8 Then
                Me.datGrid.Columns.Item(4).Visibility = Visibility.Collapsed
                Me.datGrid.Columns.Item(5).Visibility = Visibility.Collapsed
                Me.datGrid.Columns.Item(6).Visibility = Visibility.Collapsed
                Me.datGrid.Columns.Item(7).Visibility = Visibility.Collapsed
                For i As Integer = 0 To 3
                    s = s + datGrid.Columns(i).Width.Value
                Next
                Me.datGrid.Width = s
            End If
            ' Zero-width layout columns take no space, so the window can shrink back.
            gridCol4.Width = New GridLength(0)
            gridCol5.Width = New GridLength(0)
            gridCol6.Width = New GridLength(0)
            gridCol7.Width = New GridLength(0)
        End If

    End Sub
End Class
End Namespace
