Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Base of the tabular dialogs: a grid of rows (the dialog's item list) whose columns the view asks
''' for through SetDataGridColumn; OK takes the edited rows back.
''' </summary>
Public MustInherit Class ViewModelBaseTabular
    Inherits ViewModelBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The number of rows in the grid.
    ''' </summary>
    Protected MustOverride Function ItemListCount() As Integer

    ''' <summary>
    ''' Puts the rows in the dialog's order.
    ''' </summary>
    Protected MustOverride Sub Sort()

    ''' <summary>
    ''' Called when rows are added to or removed from the item list.
    ''' </summary>
    Protected MustOverride Sub ItemList_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)

    Public ReadOnly Property RowCount As Integer
        Get
            Return ItemListCount()
        End Get
    End Property

    Public ReadOnly Property SortCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Sort)
        End Get
    End Property

End Class
End Namespace
