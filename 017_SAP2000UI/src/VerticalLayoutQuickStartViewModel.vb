' Declares a view model whose only member is an empty constructor.
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class VerticalLayoutQuickStartViewModel
    Inherits ViewModelBase

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

End Class
End Namespace
