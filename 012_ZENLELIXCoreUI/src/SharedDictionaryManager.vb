Imports System.Windows

Public NotInheritable Class SharedDictionaryManager

    ' The one and only instance of the shared resource dicitionary...

    Private Shared _SharedDictionary As ResourceDictionary
    ''' <summary>
    ''' Loads the default dictionary on first read; later reads return the same instance until
    ''' SetResourceDictionary runs again.
    ''' </summary>
    Public Shared ReadOnly Property SharedDictionary() As ResourceDictionary
        Get
            If _SharedDictionary Is Nothing Then

                'This could be done on the Applictation.Startup event, but you may not want to use app.xaml
                SetResourceDictionary()
            End If
            Return _SharedDictionary
        End Get
    End Property

    ' Load the resource dictionary...
    Public Shared Sub SetResourceDictionary(Optional uriString As String = "/ZENLELIX.Core.UI;component/Styles/ZENLELIXDefaultStyles.xaml")

        ' If the component is not a ResourceDictionary, this stays Nothing and the next read
        ' loads the default again.
        _SharedDictionary = TryCast(System.Windows.Application.LoadComponent(New Uri(uriString, UriKind.Relative)), ResourceDictionary)

    End Sub

End Class
