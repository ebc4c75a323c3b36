' Lets a data grid start editing on the first key press or left click. An editable cell opens its
' editor at once: text cells get all their text selected, and check box cells are toggled by a
' click or by Space. Both handlers use FindVisualParent to reach the owning grid and row. They use
' FindVisualChild to find the editor inside the cell after BeginEdit. On load, the first two
' columns fit their content and the third fills the rest.
Imports System.Runtime.ExceptionServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media


Namespace SAP2000UI
Public Class AssignJointPatternView

    Private Sub AssignJointPatternView_Loaded(sender As Object,
                                          e As System.Windows.RoutedEventArgs) _
    Handles Me.Loaded
        ' Needs at least three columns, or the indexing throws.
        Me.datGrid.Columns(0).Width = DataGridLength.Auto
        Me.datGrid.Columns(1).Width = DataGridLength.Auto
        Me.datGrid.Columns(2).Width = New DataGridLength(1, DataGridLengthUnitType.Star)
    End Sub
    ''' <summary>
    ''' Tab is ignored. An idle cell, or a check box cell on Space, opens its editor unless it is
    ''' read-only; a cell already editing that gets any other key is left alone.
    ''' </summary>
    Protected Sub DataGridCell_KeyDown(sender As Object,
                                        e As Input.KeyEventArgs)
        If Not e.Key = Key.Tab Then
            Dim dataGridCell As DataGridCell = CType(sender, DataGridCell)

            If dataGridCell IsNot Nothing Then
                Dim checkBox As CheckBox = Me.FindVisualChild(Of CheckBox)(dataGridCell)
                Dim openEditor As Boolean = False

                If Not dataGridCell.IsEditing Then
                    openEditor = True
                End If

                If checkBox IsNot Nothing AndAlso e.Key = Key.Space Then
                    openEditor = True
                End If

                ' Example: a key in an idle text cell focuses the cell, calls BeginEdit, then
                ' focuses the TextBox with all its text selected.
                If openEditor = True AndAlso Not dataGridCell.IsReadOnly Then
                    If Not dataGridCell.IsFocused Then
                        dataGridCell.Focus()
                    End If

                    Try
                        Dim dataGrid As DataGrid = Me.FindVisualParent(Of DataGrid)(dataGridCell)

                        If dataGrid IsNot Nothing Then
                            dataGrid.BeginEdit()
                        End If

                        ' Searched for only after BeginEdit so the editing TextBox can be found;
                        ' without one, Space toggles the cell's check box.
                        Dim textBox As TextBox = FindVisualChild(Of TextBox)(dataGridCell)

                        If textBox Is Nothing Then
                            If e.Key = Key.Space Then
                                If checkBox IsNot Nothing Then
                                    checkBox.Focus()
                                    checkBox.IsChecked = Not checkBox.IsChecked
                                End If
                            End If
                        Else
                            textBox.Focus()
                            textBox.SelectAll()
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs for left clicks, and the event arguments must be mouse button arguments. It acts only
    ''' on a cell that is neither editing nor read-only.
    ''' </summary>
    Protected Sub DataGridPreviewMouseLeftButtonDownEvent(sender As Object,
                                                           e As RoutedEventArgs)
        Dim args As Input.MouseButtonEventArgs = CType(e, Input.MouseButtonEventArgs)
        Dim depObj As DependencyObject = Nothing

        If args IsNot Nothing Then
            ' Climbs from the clicked element to its cell; a click outside any cell ends at
            ' Nothing, so nothing happens.
            depObj = CType(args.OriginalSource, DependencyObject)
            While depObj IsNot Nothing AndAlso TypeOf depObj IsNot DataGridCell
                depObj = VisualTreeHelper.GetParent(depObj)
            End While
        End If

        Dim dataGridCell As DataGridCell = Nothing
        Dim dataGrid As DataGrid = Nothing

        If depObj IsNot Nothing Then
            dataGridCell = CType(depObj, DataGridCell)
        End If
        If dataGridCell IsNot Nothing AndAlso Not dataGridCell.IsEditing AndAlso Not dataGridCell.IsReadOnly Then
            If Not dataGridCell.IsFocused Then
                dataGridCell.Focus()
            End If

            dataGrid = Me.FindVisualParent(Of DataGrid)(dataGridCell)

            If dataGrid IsNot Nothing Then
                If Not dataGridCell.IsEditing Then
                    dataGrid.BeginEdit()

                    ' A single click thus selects all of a text cell's text or flips a check box.
                    Dim textBox As TextBox = FindVisualChild(Of TextBox)(dataGridCell)
                    If textBox Is Nothing Then
                        Dim checkBox As CheckBox = FindVisualChild(Of CheckBox)(dataGridCell)

                        If checkBox IsNot Nothing Then
                            checkBox.Focus()
                            checkBox.IsChecked = Not checkBox.IsChecked
                        End If
                    Else
                        textBox.Focus()
                        textBox.SelectAll()
                    End If
                End If

                Dim row As DataGridRow = Me.FindVisualParent(Of DataGridRow)(dataGridCell)

                If row IsNot Nothing Then
                    ' An unselected row replaces the selection: FullRow with Single mode clears
                    ' SelectedItem, FullRow otherwise clears SelectedItems, and cell units clear
                    ' SelectedCells.
                    If Not row.IsSelected Then
                        If dataGrid.SelectionUnit = DataGridSelectionUnit.FullRow Then
                            If dataGrid.SelectionMode = DataGridSelectionMode.Single Then
                                dataGrid.SelectedItem = Nothing
                            Else
                                dataGrid.SelectedItems.Clear()
                            End If
                        Else
                            dataGrid.SelectedCells.Clear()
                        End If
                        row.IsSelected = True
                    End If
                End If
            Else
                ' With no owning grid the row is just marked selected, and nothing is cleared.
                Dim row As DataGridRow = Me.FindVisualParent(Of DataGridRow)(dataGridCell)

                If row IsNot Nothing Then
                    If Not row.IsSelected Then
                        row.IsSelected = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the element itself first, so a DataGridCell passed in with T = DataGridCell is
    ''' returned as is; returns Nothing once the root is passed.
    ''' </summary>
    Protected Function FindVisualParent(Of T As DependencyObject)(element As DependencyObject) As T
        Dim parent As DependencyObject = element

        While parent IsNot Nothing
            Dim correctlyTyped As T = TryCast(parent, T)

            If correctlyTyped IsNot Nothing Then
                Return correctlyTyped
            End If

            parent = VisualTreeHelper.GetParent(parent)
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first: each child is tested, then its subtree, before the next sibling, so the first
    ''' match in tree order wins; returns Nothing for a null element or no match.
    ''' </summary>
    Protected Function FindVisualChild(Of T As DependencyObject)(element As DependencyObject) As T
        If element IsNot Nothing Then
            For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1
                Dim child As DependencyObject = VisualTreeHelper.GetChild(element, i)

                Dim correctlyTyped As T = TryCast(child, T)

                If correctlyTyped IsNot Nothing Then
                    Return correctlyTyped
                End If

                Dim descendent As T = FindVisualChild(Of T)(child)

                If descendent IsNot Nothing Then
                    Return descendent
                End If
            Next i
        End If

        Return Nothing
    End Function


End Class
End Namespace
