' Gives the WPF data grid in this view spreadsheet-like editing, where a key press or a left mouse
' press on a cell puts it into edit mode at once. Both handlers find the surrounding cell, grid
' and row with two visual-tree search helpers: one walks up from an element, and the other
' searches depth-first down through its children. Once the grid's BeginEdit has built the editing
' content, a text box in the cell gets focus and has its whole text selected, while a check box is
' toggled directly. The mouse handler also narrows the selection to the clicked row.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Namespace SAP2000UI

''' <summary>
''' Both handlers expect grid cells as sender or event source, and the two search helpers are
''' Protected, so derived views can reuse them.
''' </summary>
Public Class LayoutLineHorizontalLayoutDataView
    Inherits ZENLELIX.Core.UI.ViewBase

    ''' <summary>
    ''' Handles any key except Tab. Editing starts only on a cell that is not read-only and that is
    ''' either not yet editing or holds a check box while Space is pressed. The cell is then focused
    ''' and the grid begins editing. After that, the cell's TextBox has its text selected, or, for
    ''' Space on a cell with no TextBox, its check box is flipped.
    ''' </summary>
    Protected Sub DataGridCell_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' Parsed as (e.Key = Key.Tab) = False, so every key but Tab enters, and Tab keeps the
        ' grid's own behaviour.
        If (e.Key = Key.Tab = False) Then

            ' CType throws for a sender that is not a DataGridCell, so the Nothing check below
            ' only covers a Nothing sender.
            Dim EditingCell As DataGridCell = CType(sender, DataGridCell)

            If Not EditingCell Is Nothing Then

                'Treat checkboxes differently
                Dim CellCheckBox As CheckBox = FindVisualChild(Of CheckBox)(EditingCell)
                ' Set True when editing should begin: for any cell not yet editing, and for Space
                ' on a cell holding a check box even if it is already editing.
                Dim IsCheckBox As Boolean = False

                'This assures that any real cell (text) starts editing when we type in it
                If (EditingCell.IsEditing = False) Then IsCheckBox = True

                'This assures that a checkcell starts editing when we hit the space bar
                If Not (CellCheckBox Is Nothing) AndAlso (e.Key = Key.Space) Then IsCheckBox = True


                If (IsCheckBox = True) AndAlso (EditingCell.IsReadOnly = False) Then

                    ' Focusing the cell first makes it the grid's current cell, which is the cell
                    ' that the parameterless BeginEdit acts on.
                    If (EditingCell.IsFocused = False) Then
                        EditingCell.Focus()
                    End If

                    ' An exception raised while starting the edit or moving focus is caught and
                    ' dropped, and the key press continues.
                    Try

                        'Set the cell to editing mode
                        Dim EditingDataGrid As DataGrid = FindVisualParent(Of DataGrid)(EditingCell)

                        If Not (EditingDataGrid Is Nothing) Then
                            EditingDataGrid.BeginEdit()
                        End If

                        'If its a regular cell, highlight the contents
                        Dim EditingTextBox As TextBox = FindVisualChild(Of TextBox)(EditingCell)

                        ' With no TextBox in the cell after BeginEdit, Space is treated as a
                        ' check-box toggle. Other keys do nothing further.
                        If (EditingTextBox Is Nothing) Then

                            'If its a checkbox then manually toggle it
                            If (e.Key = Key.Space) AndAlso _
                               Not (CellCheckBox Is Nothing) Then

                                CellCheckBox.Focus()
                                ' IsChecked is a nullable Boolean. Not swaps True and False, but
                                ' Not Nothing stays Nothing, so an indeterminate box stays
                                ' indeterminate.
                                CellCheckBox.IsChecked = Not CellCheckBox.IsChecked

                            End If

                        Else

                            EditingTextBox.Focus()
                            ' With the whole value selected, the characters typed next replace it
                            ' instead of being added to it.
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

        ' Stays Nothing unless a DataGridCell is found above the clicked element.
        Dim ParentElement As DependencyObject = Nothing

        'search through the visual tree for the cell we just clicked on
        If Not args Is Nothing Then

            ' OriginalSource is the innermost element hit, such as text inside the cell. The loop
            ' climbs parents until it reaches a DataGridCell or runs out, which leaves Nothing for
            ' clicks on headers or on empty grid area.
            ParentElement = CType(args.OriginalSource, DependencyObject)

            While ParentElement IsNot Nothing AndAlso TypeOf ParentElement IsNot DataGridCell
                ParentElement = VisualTreeHelper.GetParent(ParentElement)
            End While

        End If

        Dim CurrentCell As DataGridCell = Nothing
        Dim ManageGrid As DataGrid = Nothing

        'If we clicked on a cell
        If Not (ParentElement Is Nothing) Then

            ' The loop stops on a non-Nothing value only when it is a DataGridCell, so this cast
            ' cannot fail.
            CurrentCell = CType(ParentElement, DataGridCell)

        End If


        'If found cell start Edit mode (not for gridreadonly)
        If Not (CurrentCell Is Nothing) AndAlso _
            (CurrentCell.IsEditing = False) AndAlso _
            (CurrentCell.IsReadOnly = False) Then

            If (CurrentCell.IsFocused = False) Then
                ' Focus makes this cell the grid's current cell before BeginEdit.
                CurrentCell.Focus()
            End If

            ManageGrid = FindVisualParent(Of DataGrid)(CurrentCell)

            If Not (ManageGrid Is Nothing) Then

                If (CurrentCell.IsEditing = False) Then

                    'If found Grid start Edit mode
                    ManageGrid.BeginEdit()

                    'If its a regular cell, highlight the contents
                    Dim EditingTextBox As TextBox = FindVisualChild(Of TextBox)(CurrentCell)

                    ' A cell without a TextBox is treated as a check-box cell, so a single press
                    ' flips its box.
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

                            ' With the Cell or CellOrRowHeader unit, earlier cell selections are
                            ' cleared so that only the clicked row ends up selected.
                            ManageGrid.SelectedCells.Clear()

                        Else

                            ' In FullRow mode, multiple selection keeps a list in SelectedItems,
                            ' which is emptied, while Single mode holds just SelectedItem, which
                            ' is reset.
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

                ' No DataGrid is found above the cell, so the row is selected without clearing
                ' other selections or starting an edit.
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
    ''' Returns element itself if it is already a T. Otherwise it returns the nearest visual
    ''' ancestor of type T, or Nothing once the root is passed. Example: given a DataGridCell with T
    ''' = DataGridRow, it climbs until it meets the row holding that cell.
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
    ''' Searches the descendants of element, not element itself, depth-first. Each child is tested
    ''' before its own subtree, and the first match in that order is returned. A Nothing element, or
    ''' no match anywhere, gives Nothing. Example: if a cell's first child subtree has no TextBox
    ''' and the second does, the second subtree's TextBox is returned.
    ''' </summary>
    Protected Function FindVisualChild(Of T As DependencyObject)(ByVal element As DependencyObject) As T

        If Not element Is Nothing Then

            For childCounter As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1

                Dim child As DependencyObject = VisualTreeHelper.GetChild(element, childCounter)

                Dim correctlyTyped As T = TryCast(child, T)

                If Not correctlyTyped Is Nothing Then
                    Return correctlyTyped
                End If

                ' The whole subtree of this child is searched before its next sibling is tested.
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
