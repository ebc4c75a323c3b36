' Extends ViewBase for windows that show grids of data: once loaded, the window may grow taller
' while its width stays fixed. It also supplies handlers that derived views must attach to
' DataGrid cell events themselves. The keyboard and mouse handlers follow the same path: find the
' cell, focus it, call BeginEdit on the enclosing DataGrid, then select the text in a TextBox or
' toggle a CheckBox. The mouse path also makes the clicked row the selected row. Two visual-tree
' helpers support them, one searching upward for an ancestor and one searching downward for a
' descendant.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

''' <summary>
''' Additional common initiatives for views which have single window with tabular information.
''' </summary>
Public MustInherit Class ViewTabularBase
    Inherits ViewBase

#Region " Methods "

    ''' <summary>
    ''' The ViewBase constructor runs first, so the shared resources, icon and fixed-size window
    ''' settings are already applied here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' ViewBase's Loaded handler pins MinWidth, MinHeight, MaxWidth and MaxHeight to the measured
    ''' size before calling this method. Resetting only MaxHeight lets the height grow past the
    ''' loaded size, while MinHeight still stops it shrinking below that size.
    ''' </summary>
    Protected Overrides Sub AdditionalItemsForLoadedEvent(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        MaxHeight = Double.PositiveInfinity
    End Sub

    ''' <summary>
    ''' Edit Grid Screens, Value in the table/cell should stay highlighted
    ''' </summary>
    ''' <param name="sender">The event source</param>
    ''' <param name="e">The event data</param>
    Protected Sub DataGridCell_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)
        ' Tab is ignored so normal focus movement between cells is left alone.
        If e.Key <> Key.Tab Then
            Dim cell As DataGridCell = DirectCast(sender, DataGridCell)
            If cell IsNot Nothing Then
                Dim cbx As CheckBox = FindVisualChild(Of CheckBox)(cell)
                Dim cellChangeValue As Boolean = False
                ' Editing starts when the cell is not yet editing, or when Space is pressed on a
                ' cell holding a CheckBox. For example, typing "A" in a TextBox cell that is
                ' already editing leaves the flag False, and the key is handled normally.
                If Not cell.IsEditing Then cellChangeValue = True
                If cbx IsNot Nothing AndAlso e.Key = Key.Space Then cellChangeValue = True
                If cellChangeValue AndAlso Not cell.IsReadOnly Then

                    ' The cell is focused before BeginEdit so that the grid's edit applies to this
                    ' cell.
                    If Not cell.IsFocused Then
                        cell.Focus()
                    End If
                    ' Any exception raised while focusing or editing is swallowed, and the
                    ' keystroke handling simply stops.
                    Try
                        Dim dataGrid As DataGrid = FindVisualParent(Of DataGrid)(cell)
                        If dataGrid IsNot Nothing Then
                            dataGrid.BeginEdit()
                        End If

                        ' This search runs after BeginEdit so that it can find the editing
                        ' element.
                        Dim tb As TextBox = FindVisualChild(Of TextBox)(cell)
                        If tb Is Nothing Then
                            If e.Key = Key.Space Then
                                If cbx IsNot Nothing Then
                                    cbx.Focus()
                                    ' IsChecked is a nullable Boolean, so an indeterminate value
                                    ' (Nothing) stays Nothing after Not.
                                    cbx.IsChecked = Not cbx.IsChecked
                                End If
                            End If
                        Else
                            tb.Focus()
                            tb.SelectAll()
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Puts the clicked cell into edit mode and selects its row.
    ''' </summary>
    ''' <param name="sender">The event source</param>
    ''' <param name="e">The event data</param>
    Protected Sub DataGridPreviewMouseLeftButtonDownEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' CType throws if e is not a MouseButtonEventArgs, so this handler must only be attached
        ' to mouse-button events.
        Dim mouseEventArguments As MouseButtonEventArgs = CType(e, MouseButtonEventArgs)
        Dim originalSource As DependencyObject = Nothing
        If mouseEventArguments IsNot Nothing Then
            originalSource = CType((mouseEventArguments.OriginalSource), DependencyObject)
            ' Climbs from the clicked element, such as text inside the cell, to its DataGridCell.
            ' Clicks outside any cell end at Nothing and do nothing.
            While originalSource IsNot Nothing AndAlso Not (TypeOf originalSource Is DataGridCell)
                originalSource = VisualTreeHelper.GetParent(originalSource)
            End While
        End If
        Dim cell As DataGridCell = Nothing
        Dim dataGrid As DataGrid = Nothing
        If originalSource IsNot Nothing Then
            cell = CType(originalSource, DataGridCell)
        End If
        If cell IsNot Nothing Then
            ' Cells that are already editing, or are read-only, keep the default click behaviour.
            If Not cell.IsEditing AndAlso Not cell.IsReadOnly Then
                If Not cell.IsFocused Then
                    cell.Focus()
                End If
                dataGrid = FindVisualParent(Of DataGrid)(cell)
                If dataGrid IsNot Nothing Then
                    If Not cell.IsEditing Then
                        dataGrid.BeginEdit()
                        Dim tb As TextBox = FindVisualChild(Of TextBox)(cell)
                        If tb Is Nothing Then
                            ' The CheckBox is looked for only when the cell has no TextBox. A
                            ' click toggles it directly, whereas the keyboard path needs Space.
                            Dim cbx As CheckBox = FindVisualChild(Of CheckBox)(cell)
                            If cbx IsNot Nothing Then
                                cbx.Focus()
                                cbx.IsChecked = Not cbx.IsChecked
                            End If
                        Else
                            tb.Focus()
                            tb.SelectAll()
                        End If
                    End If
                    Dim row As DataGridRow = FindVisualParent(Of DataGridRow)(cell)
                    If row IsNot Nothing AndAlso Not row.IsSelected Then
                        ' Existing selections are cleared according to the grid's settings before
                        ' the clicked row is selected. For example, in FullRow mode with Extended
                        ' selection and rows 1 and 3 selected, clicking a cell in row 5 leaves
                        ' only row 5 selected.
                        If dataGrid.SelectionUnit <> DataGridSelectionUnit.FullRow Then
                            dataGrid.SelectedCells.Clear()
                        ElseIf dataGrid.SelectionMode <> DataGridSelectionMode.Single Then
                            dataGrid.SelectedItems.Clear()
                        Else
                            dataGrid.SelectedItem = Nothing
                        End If
                        row.IsSelected = True
                    End If
                Else
                    ' Without a DataGrid ancestor, the row is marked selected and no other
                    ' selection is cleared.
                    Dim row As DataGridRow = FindVisualParent(Of DataGridRow)(cell)
                    If row IsNot Nothing AndAlso Not row.IsSelected Then
                        row.IsSelected = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>Find an ancestor object of the given element, of the given type.</summary>
    ''' <typeparam name="T">Type of ancestor element to look for.</typeparam>
    ''' <param name="element">Element whose visual ancestors to search.</param>
    ''' <returns>A visual ancestor object of the given class.</returns>
    Protected Function FindVisualParent(Of T As DependencyObject)(element As DependencyObject) As T
        ' The search starts at the element itself, so FindVisualParent(Of DataGridCell)(cell)
        ' returns cell.
        Dim parent As DependencyObject = element
        While parent IsNot Nothing
            Dim correctlyTyped As T = TryCast(parent, T)
            If correctlyTyped IsNot Nothing Then
                Return correctlyTyped
            End If
            parent = VisualTreeHelper.GetParent(parent)
        End While
        ' Returns Nothing when the root is reached with no match.
        Return Nothing
    End Function

    ''' <summary>Find a child object of the given element, of the given type.</summary>
    ''' <typeparam name="T">Type of child element to look for.</typeparam>
    ''' <param name="element">Element whose visual children to search.</param>
    ''' <returns>A visual child object of the given class.</returns>
    Protected Function FindVisualChild(Of T As DependencyObject)(element As DependencyObject) As T
        If element IsNot Nothing Then
            ' The search is depth-first and pre-order: each child is tested, then its subtree,
            ' before the next sibling. The first match in that order is returned. Unlike
            ' FindVisualParent, the element itself is never tested.
            For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1
                Dim visual As DependencyObject = VisualTreeHelper.GetChild(element, i)
                Dim correctlyTyped As T = TryCast(visual, T)
                If correctlyTyped IsNot Nothing Then
                    Return correctlyTyped
                End If
                Dim descendent As T = FindVisualChild(Of T)(visual)
                If descendent IsNot Nothing Then
                    Return descendent
                End If
            Next
        End If
        ' Returns Nothing for a Nothing element, an element with no children, or no match.
        Return Nothing
    End Function

#End Region 'Methods

End Class
