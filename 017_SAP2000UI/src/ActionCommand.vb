Imports System.Windows.Input
Namespace SAP2000UI
''' <summary>
''' A command that runs an action with the command parameter; whether it can run is fixed when it
''' is made.
''' </summary>
Public Class ActionCommand
    Implements ICommand

    Private ReadOnly _Action As Action(Of Object)
    Private ReadOnly _CanRun As Boolean

    Public Sub New(ByVal action As Action(Of Object), ByVal canRun As Boolean)
        _Action = action
        _CanRun = canRun
    End Sub

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        _Action.Invoke(parameter)
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return _CanRun
    End Function

End Class
End Namespace
