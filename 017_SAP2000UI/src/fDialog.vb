Imports System.Windows
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' A dialog window of the program: a view that carries its help keyword (the view it is) and takes
''' the program's dialog settings.
''' </summary>
Public Class fDialog
    Inherits ZENLELIX.Core.UI.ViewBase

    ''' <summary>
    ''' The help keyword of this dialog: the name of its view.
    ''' </summary>
    Public ReadOnly Property ZENLELIXHelpFileKeyword As String

    Protected Sub MySet_ZENLELIXHelpFileKeyword(ByVal view As ClassEnum)
        _ZENLELIXHelpFileKeyword = view.Name
    End Sub

    ''' <summary>
    ''' Gives the window the program's dialog settings: no taskbar button, fixed size, centred on its
    ''' owner.
    ''' </summary>
    Protected Sub Window_SystemInit(ByVal window As Window)
        window.ShowInTaskbar = False
        window.ResizeMode = ResizeMode.NoResize
        window.WindowStartupLocation = WindowStartupLocation.CenterOwner
    End Sub

End Class
End Namespace
