' Helpers that find DataGrid rows through the item container generator. GetEditingRow checks the
' selected row first and then scans the remaining rows; IsEditing is True when such a row is
' found.
Imports System.Windows
Imports System.Windows.Controls

Namespace SAP2000UI
Module modExtensions

    Public Function GetContainerFromIndex(Of TContainer As DependencyObject)(itemsControl As ItemsControl, index As Integer) As TContainer

        ' ContainerFromIndex returns Nothing for an index whose container has not been generated,
        ' such as a virtualized row that is out of view.
        Return itemsControl.ItemContainerGenerator.ContainerFromIndex(index)

    End Function

    Public Function IsEditing(dataGrid As DataGrid) As Boolean

        Return GetEditingRow(dataGrid) IsNot Nothing

    End Function

    Public Function GetEditingRow(dataGrid As DataGrid) As DataGridRow

        Dim SelectedIndex As Integer
        Dim CellIsEditing As DataGridRow

        SelectedIndex = dataGrid.SelectedIndex
        If SelectedIndex >= 0 Then
            CellIsEditing = GetContainerFromIndex(Of DataGridRow)(dataGrid, SelectedIndex)
            If CellIsEditing IsNot Nothing AndAlso CellIsEditing.IsEditing Then
                Return CellIsEditing
            End If
        End If

        ' The selected index was already checked, so it is skipped; the first other row in edit
        ' mode is returned.
        For irow As Integer = 0 To dataGrid.Items.Count - 1
            If irow <> SelectedIndex Then
                Dim cCellIsEditing = GetContainerFromIndex(Of DataGridRow)(dataGrid, irow)
                If cCellIsEditing IsNot Nothing AndAlso cCellIsEditing.IsEditing Then
                    Return cCellIsEditing
                End If
            End If
        Next

        Return Nothing

    End Function

End Module
End Namespace
