' Lets the vertical layout data grid enter edit mode as soon as a cell is typed in or
' left-clicked, instead of waiting for the grid's usual edit gesture. The key and mouse handlers
' locate the cell, its DataGrid and its row with an upward visual-tree walk, and locate a TextBox
' or CheckBox inside the cell with a depth-first downward search. Once BeginEdit has produced the
' editing content, text is focused and fully selected, or a check box is toggled by hand. A click
' also leaves only the clicked row selected.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Namespace SAP2000UI

''' <summary>
''' The handlers work on DataGridCell instances, and the Protected search helpers are available to
''' derived views.
''' </summary>
Public Class VerticalLayoutDataView
    Inherits ZENLELIX.Core.UI.ViewBase

    ''' <summary>
    ''' Reacts to every key except Tab on a cell that is not read-only. Editing starts when the cell
    ''' is not yet editing, or when Space is pressed on a cell holding a check box. The cell is
    ''' focused, the grid begins editing, and then the cell's text is selected or, for Space with no
    ''' TextBox present, its check box is flipped.
    ''' </summary>
    Protected Sub DataGridCell_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' Evaluates as (e.Key = Key.Tab) = False, so Tab is ignored here and keeps the grid's
        ' normal handling.
        If (e.Key = Key.Tab = False) Then

            ' CType raises an exception for any sender that is not a DataGridCell, so only a
            ' Nothing sender reaches the check below.
            Dim EditingCell As DataGridCell = CType(sender, DataGridCell)

            If Not EditingCell Is Nothing Then

                'Treat checkboxes differently
                Dim CellCheckBox As CheckBox = FindVisualChild(Of CheckBox)(EditingCell)
                ' Becomes True for any cell not yet editing, and for Space on a cell holding a
                ' check box even while it is editing.
                Dim IsCheckBox As Boolean = False

                'This assures that any real cell (text) starts editing when we type in it
                If (EditingCell.IsEditing = False) Then IsCheckBox = True

                'This assures that a checkcell starts editing when we hit the space bar
                If Not (CellCheckBox Is Nothing) AndAlso (e.Key = Key.Space) Then IsCheckBox = True


                If (IsCheckBox = True) AndAlso (EditingCell.IsReadOnly = False) Then

                    ' The grid's parameterless BeginEdit works on the current cell, and focusing
                    ' this cell makes it current.
                    If (EditingCell.IsFocused = False) Then
                        EditingCell.Focus()
                    End If

                    ' Exceptions from starting the edit or moving focus are caught and discarded.
                    Try

                        'Set the cell to editing mode
                        Dim EditingDataGrid As DataGrid = FindVisualParent(Of DataGrid)(EditingCell)

                        If Not (EditingDataGrid Is Nothing) Then
                            EditingDataGrid.BeginEdit()
                        End If

                        'If its a regular cell, highlight the contents
                        Dim EditingTextBox As TextBox = FindVisualChild(Of TextBox)(EditingCell)

                        ' When BeginEdit yields no TextBox, only Space on a cell with a check box
                        ' has any further effect.
                        If (EditingTextBox Is Nothing) Then

                            'If its a checkbox then manually toggle it
                            If (e.Key = Key.Space) AndAlso _
                               Not (CellCheckBox Is Nothing) Then

                                CellCheckBox.Focus()
                                ' Not on a nullable Boolean flips True and False but leaves
                                ' Nothing as Nothing.
                                CellCheckBox.IsChecked = Not CellCheckBox.IsChecked

                            End If

                        Else

                            EditingTextBox.Focus()
                            ' Selecting all text lets the next typed characters overwrite the old
                            ' value.
                            EditingTextBox.SelectAll()

                        End If

                    Catch ex As Exception

                    End Try

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Custom enter edit mode
    ''' </summary>
    Protected Sub DataGridPreviewMouseLeftButtonDownEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)

        'The dialog did not set e.Handled =true

        ' Otherwise the selection rectangle (in a row below) is choppy
        Dim args As MouseButtonEventArgs = CType(e, MouseButtonEventArgs)

        ' Remains Nothing unless a DataGridCell lies above the clicked element.
        Dim ParentElement As DependencyObject = Nothing

        'search through the visual tree for the cell we just clicked on
        If Not args Is Nothing Then

            ' The walk starts at the innermost element hit and climbs to the first DataGridCell. A
            ' click outside any cell, such as on a header, leaves Nothing.
            ParentElement = CType(args.OriginalSource, DependencyObject)

            While ParentElement IsNot Nothing AndAlso TypeOf ParentElement IsNot DataGridCell
                ParentElement = VisualTreeHelper.GetParent(ParentElement)
            End While

        End If

        Dim CurrentCell As DataGridCell = Nothing
        Dim ManageGrid As DataGrid = Nothing

        'If we clicked on a cell
        If Not (ParentElement Is Nothing) Then

            ' The loop ends on a non-Nothing value only at a DataGridCell, so this cast always
            ' succeeds.
            CurrentCell = CType(ParentElement, DataGridCell)

        End If


        'If found cell start Edit mode (not for gridreadonly)
        If Not (CurrentCell Is Nothing) AndAlso _
            (CurrentCell.IsEditing = False) AndAlso _
            (CurrentCell.IsReadOnly = False) Then

            If (CurrentCell.IsFocused = False) Then
                ' Focus is given first so that BeginEdit targets this cell.
                CurrentCell.Focus()
            End If

            ManageGrid = FindVisualParent(Of DataGrid)(CurrentCell)

            If Not (ManageGrid Is Nothing) Then

                If (CurrentCell.IsEditing = False) Then

                    'If found Grid start Edit mode
                    ManageGrid.BeginEdit()

                    'If its a regular cell, highlight the contents
                    Dim EditingTextBox As TextBox = FindVisualChild(Of TextBox)(CurrentCell)

                    ' A cell with no TextBox is handled as a check-box cell, so one click toggles
                    ' it.
                    If (EditingTextBox Is Nothing) Then

                        Dim CellCheckBox As CheckBox = FindVisualChild(Of CheckBox)(CurrentCell)

                        If Not (CellCheckBox Is Nothing) Then

                            'Manually toggle the checkbox
                            CellCheckBox.Focus()
                            CellCheckBox.IsChecked = Not CellCheckBox.IsChecked

                        End If

                    Else

                        EditingTextBox.Focus()
                        EditingTextBox.SelectAll()

                    End If

                End If

                ' The row is selected only when it is not already selected.
                Dim RowSelected As DataGridRow = FindVisualParent(Of DataGridRow)(CurrentCell)

                If Not (RowSelected Is Nothing) Then

                    If (RowSelected.IsSelected = False) Then

                        'Prevent single click from selecting an entire row
                        If ManageGrid.SelectionUnit <> DataGridSelectionUnit.FullRow Then

                            ' For a cell-based selection unit, existing cell selections are
                            ' dropped before the row is selected.
                            ManageGrid.SelectedCells.Clear()

                        Else

                            ' For FullRow, the multiple-selection list SelectedItems is cleared,
                            ' while Single mode just resets SelectedItem.
                            If (ManageGrid.SelectionMode <> DataGridSelectionMode.Single) Then

                                ManageGrid.SelectedItems.Clear()

                            Else

                                ManageGrid.SelectedItem = Nothing

                            End If

                        End If

                        'Select Row
                        RowSelected.IsSelected = True

                    End If

                End If

            Else

                ' Without a DataGrid ancestor, the row is still selected, but no edit starts and
                ' no other selection is cleared.
                Dim RowSelected As DataGridRow = FindVisualParent(Of DataGridRow)(CurrentCell)

                If Not (RowSelected Is Nothing) Then

                    If (RowSelected.IsSelected = False) Then

                        RowSelected.IsSelected = True

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Tests element itself first, then each visual parent in turn, and returns the first one of
    ''' type T. It returns Nothing after the root. Example: asking for T = DataGrid from a cell
    ''' returns the grid that holds the cell.
    ''' </summary>
    Protected Function FindVisualParent(Of T As DependencyObject)(ByVal element As DependencyObject) As T

        Dim parent As DependencyObject = element

        While Not parent Is Nothing

            Dim correctlyTyped As T = TryCast(parent, T)

            If Not correctlyTyped Is Nothing Then
                Return correctlyTyped
            End If

            parent = VisualTreeHelper.GetParent(parent)

        End While

        Return Nothing

    End Function

    ''' <summary>
    ''' Performs a depth-first search of the descendants of element. Each child is tried before its
    ''' subtree, and the first T found in that order is returned, or Nothing if element is Nothing
    ''' or holds no T.
    ''' </summary>
    Protected Function FindVisualChild(Of T As DependencyObject)(ByVal element As DependencyObject) As T

        If Not element Is Nothing Then

            For childCounter As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1

                Dim child As DependencyObject = VisualTreeHelper.GetChild(element, childCounter)

                Dim correctlyTyped As T = TryCast(child, T)

                If Not correctlyTyped Is Nothing Then
                    Return correctlyTyped
                End If

                ' Searching this child's subtree fully before its siblings is what makes the
                ' search depth-first.
                Dim descendent As T = FindVisualChild(Of T)(child)

                If Not descendent Is Nothing Then
                    Return descendent
                End If

            Next

        End If

        Return Nothing

    End Function

End Class

End Namespace
