Imports System.Windows.Input
Namespace SAP2000UI
''' <summary>
''' A command that runs an action with the command parameter; it can be executed while CanRun is
''' True.
''' </summary>
Public Class ActionCommand
    Implements ICommand

    Private ReadOnly _Action As Action(Of Object)
    Private _CanRun As Boolean

    Public Sub New(ByVal action As Action(Of Object), ByVal canRun As Boolean)
        _Action = action
        _CanRun = canRun
    End Sub

    Public Property CanRun As Boolean
        Get
            Return _CanRun
        End Get
        Set(value As Boolean)
            _CanRun = value
            RaiseEvent CanExecuteChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        _Action.Invoke(parameter)
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return _CanRun
    End Function

End Class
End Namespace
