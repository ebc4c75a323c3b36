Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace WPF

    ''' <summary>
    ''' The spreadsheet toolbar above a tabular view's grid: copy, paste and delete act on the grid
    ''' that has the keyboard focus.
    ''' </summary>
    Public Class DataGridToolbar
        Inherits ToolBar

        Public Sub New()
            Items.Add(New Button With {.Content = "Copy", .Command = ApplicationCommands.Copy})
            Items.Add(New Button With {.Content = "Paste", .Command = ApplicationCommands.Paste})
            Items.Add(New Button With {.Content = "Delete", .Command = ApplicationCommands.Delete})
        End Sub

    End Class

End Namespace
