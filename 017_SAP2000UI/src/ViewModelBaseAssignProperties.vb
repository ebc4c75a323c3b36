Imports ZENLELIX.ZenvoTia.cReflectionHelper

Imports ZENLELIX.Core.UI
Namespace SAP2000UI
''' <summary>
''' Base of the Assign dialogs that assign one named property (section, cable, link, solid property,
''' group) to the selected objects: a list of the live names, a selected name, a Define button, and
''' Apply handing the selected property's index to the program.
''' </summary>
Public MustInherit Class ViewModelBaseAssignProperties
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' The name offered for "no property" when the dialog allows it; it assigns index 0.
    ''' </summary>
    Public Const NoneName As String = "None"

    ''' <summary>
    ''' The last name applied by each kind of dialog, selected again when it opens.
    ''' </summary>
    Private Shared SavedSelectedNames As New Dictionary(Of Type, String)

    Protected _NameList As New List(Of String)
    Protected _SelectedName As String = ""
    Protected _AllowNone As Boolean

    Public Sub New()
        Me.New(eViewAction.Default)
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        SetAllowNone()
        If SavedSelectedNames.ContainsKey([GetType]()) Then _SelectedName = SavedSelectedNames([GetType]())
        FillNameList(_NameList, New List(Of String))
        CreateTheView()
    End Sub

    Public ReadOnly Property NameList As List(Of String)
        Get
            Return _NameList
        End Get
    End Property

    Public Property SelectedName As String
        Get
            Return _SelectedName
        End Get
        Set(value As String)
            _SelectedName = value
            OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssignProperties, String)(Function(obj) obj.SelectedName))
            UpdateApply()
        End Set
    End Property

    Public ReadOnly Property DefineCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Define)
        End Get
    End Property

    ''' <summary>
    ''' Called by FillNameList once the live names are in the list: puts None first where it is
    ''' allowed and keeps the selection on a name that is in the list.
    ''' </summary>
    Protected Sub AfterFillNameList()
        If _AllowNone AndAlso Not _NameList.Contains(NoneName) Then _NameList.Insert(0, NoneName)
        If Not _NameList.Contains(_SelectedName) Then
            _SelectedName = If(_NameList.Count > 0, _NameList(0), "")
        End If
        OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssignProperties, List(Of String))(Function(obj) obj.NameList))
        OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssignProperties, String)(Function(obj) obj.SelectedName))
    End Sub

    ''' <summary>
    ''' The program's properties changed: the name list is filled again, keeping the selection.
    ''' </summary>
    Protected Sub PropertiesChanged()
        _NameList.Clear()
        FillNameList(_NameList, New List(Of String))
        UpdateApply()
    End Sub

    Protected MustOverride Sub CreateTheView()
    Protected MustOverride Sub Define()
    Protected MustOverride Sub SetAllowNone()
    Protected MustOverride Sub FillNameList(nameList As List(Of String), originalList As List(Of String))
    Protected MustOverride Function GetPropertyIndex(propertyName As String) As Integer
    Protected Shadows MustOverride Sub DoApplyCallBack(propertyIndex As Integer)

    Protected Overrides Sub SaveSharedData()
        SavedSelectedNames([GetType]()) = _SelectedName
    End Sub

    ''' <summary>
    ''' Assigns the selected property: None is index 0.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            If _SelectedName = "" Then Exit Sub
            SaveSharedData()
            If _AllowNone AndAlso _SelectedName = NoneName Then
                DoApplyCallBack(0)
            Else
                DoApplyCallBack(GetPropertyIndex(_SelectedName))
            End If
        End If
    End Sub

End Class
End Namespace
