Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Base of the Define dialogs (layout lines, tendon loads, solid properties): a list of named items
''' with Add New, Add Copy, Modify/Show, Delete and Show Table; OK hands the edited list back to the
''' program.
''' </summary>
Public MustInherit Class ViewModelBaseDefine
    Inherits ViewModelBase

    ''' <summary>
    ''' The name selected in the list.
    ''' </summary>
    Protected _SelectedName As String = ""
    ''' <summary>
    ''' Index of the selected item in the dialog's own list, -1 for none.
    ''' </summary>
    Protected _CurrentListIndex As Integer = -1
    Protected _CurrentListCount As Integer
    ''' <summary>
    ''' The names as last shown, in list order; Delete moves the selection to a neighbour.
    ''' </summary>
    Protected savedNameList As New List(Of String)
    ''' <summary>
    ''' The index of the item being modified, so that it does not clash with its own name; -1 when a
    ''' new item is added.
    ''' </summary>
    Protected currentlyEditingThisItem As Integer = -1
    Protected aliveFoundDuringInitialization As Boolean

    Public Sub New()
        Me.New(eViewAction.Default)
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        If viewAction = eViewAction.Default Then viewAction = DefaultViewAction()
        _ActualViewAction = viewAction
    End Sub

    Protected MustOverride Sub AddNew()
    Protected MustOverride Sub AddCopy()
    Protected MustOverride Sub ModifyShow()
    Protected MustOverride Sub Delete()
    Protected MustOverride Sub ShowTable()
    Protected MustOverride Function GetDefaultNameRoot() As String
    Protected MustOverride Sub SetCurrentListIndex()

    ''' <summary>
    ''' Whether another live item already has the name.
    ''' </summary>
    Public MustOverride Function DuplicateName(ByVal proposedName As String, Optional ByVal showMessage As Boolean = True) As Boolean

    Public Property CurrentListIndex As Integer
        Get
            Return _CurrentListIndex
        End Get
        Set(value As Integer)
            _CurrentListIndex = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDefine, Integer)(Function(obj) obj.CurrentListIndex))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDefine, Boolean)(Function(obj) obj.ItemIsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDefine, DelegateCommand)(Function(obj) obj.AddCopyCommand))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDefine, DelegateCommand)(Function(obj) obj.ModifyShowCommand))
        End Set
    End Property

    Public ReadOnly Property CurrentListCount As Integer
        Get
            Return _CurrentListCount
        End Get
    End Property

    Public ReadOnly Property ItemIsSelected As Boolean
        Get
            Return _CurrentListIndex >= 0
        End Get
    End Property

    ''' <summary>
    ''' The default name root followed by the first number that no live item uses.
    ''' </summary>
    Protected Function GetDefaultName() As String
        Dim number As Integer = 1
        Do While DuplicateName(GetDefaultNameRoot() & number, False)
            number += 1
        Loop
        Return GetDefaultNameRoot() & number
    End Function

    Public ReadOnly Property AddNewCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf AddNew)
        End Get
    End Property

    Public ReadOnly Property AddCopyCommand As DelegateCommand
        Get
            Return New SelectedItemCommandDelegate(Me, AddressOf AddCopy)
        End Get
    End Property

    Public ReadOnly Property ModifyShowCommand As DelegateCommand
        Get
            Return New SelectedItemCommandDelegate(Me, AddressOf ModifyShow)
        End Get
    End Property

    Public ReadOnly Property DeleteCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Delete)
        End Get
    End Property

    Public ReadOnly Property ShowTableCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ShowTable)
        End Get
    End Property

    ''' <summary>
    ''' A command on the selected item (Add Copy, Modify/Show): enabled only while a listed name is current.
    ''' </summary>
    Public Class SelectedItemCommandDelegate
        Inherits DelegateCommand

        Private ReadOnly _Owner As ViewModelBaseDefine

        Public Sub New(ByVal owner As ViewModelBaseDefine, ByVal action As System.Action)
            MyBase.New(action)
            _Owner = owner
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _Owner.ItemIsSelected
        End Function
    End Class

End Class
End Namespace
