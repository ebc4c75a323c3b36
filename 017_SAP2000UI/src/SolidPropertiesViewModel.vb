Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
''' <summary>
''' The Define Solid Properties dialog: the list of solid properties with Add New, Add Copy,
''' Modify/Show (each through SolidPropertyDataViewModel) and Delete; OK hands the list back to the
''' program. Built like LayoutLinesViewModel.
''' </summary>
Public Class SolidPropertiesViewModel
    Inherits ViewModelBaseDefine

    ''' <summary>
    ''' Holds the dialog's own copy of the program's solid properties. List index i is program index
    ''' i + 1, because the program's array starts at 1. Deleted items stay in the list with alive
    ''' set to False, so the indices stay lined up until OK.
    ''' </summary>
    Private _SolidProps As New List(Of SOLIDPROPERTYARRAY)

    Public Sub New()
        MyBase.New(eViewAction.Default)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Reads the materials and solid properties from the program into SAPData, then copies the
    ''' properties into _SolidProps. It selects the first live property in program order, not in
    ''' sorted order. The view is created last, so it binds to a filled list and a selection.
    ''' </summary>
    Private Sub DoNewActions()
        CallBackDefinitions.GetMaterials(SAPData.NumberMaterials, SAPData.Material)
        CallBackDefinitions.GetSolidProps(SAPData.NumberSolidProps, SAPData.SolidProp)
        For i As Integer = 1 To SAPData.NumberSolidProps
            _SolidProps.Add(SAPData.SolidProp(i))
            If Not aliveFoundDuringInitialization AndAlso SAPData.SolidProp(i).alive Then
                aliveFoundDuringInitialization = True
                _SelectedName = SAPData.SolidProp(i).name
                SetCurrentListIndex()
            End If
        Next i
        CreateView(ViewEnum.SolidProperties)
    End Sub

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "SolidProperties"
        End Get
    End Property

    ''' <summary>
    ''' The names of the live solid properties, sorted.
    ''' </summary>
    Public ReadOnly Property Name As List(Of String)
        Get
            ' Reading the list also refreshes _CurrentListCount and savedNameList, so Delete picks
            ' neighbours from the order that was last shown.
            Dim names As New List(Of String)
            For Each oneProp As SOLIDPROPERTYARRAY In _SolidProps
                If oneProp.alive Then names.Add(oneProp.name)
            Next
            _CurrentListCount = names.Count
            fFormBaseZero.SortListBoxLabels(names)
            savedNameList = New List(Of String)(names)
            Return names
        End Get
    End Property

    Public Property CurrentName() As String
        Get
            Return _SelectedName
        End Get
        Set(ByVal value As String)
            ' The list index is found before the change is raised, so the selection-bound commands
            ' see the new index.
            _SelectedName = value
            SetCurrentListIndex()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertiesViewModel, String)(Function(obj) obj.CurrentName))
        End Set
    End Property

    ''' <summary>
    ''' Shows the data dialog for one property and keeps it when the dialog is not cancelled.
    ''' </summary>
    Private Function EditProperty(ByVal oneProp As SOLIDPROPERTYARRAY) As Boolean
        ' With eViewAction.None the edited property is kept even when ViewCancelled is set. An
        ' index of -1 in currentlyEditingThisItem appends the property; any other index replaces
        ' that entry. The list is then refreshed and the edited name selected.
        Dim dataView As New SolidPropertyDataViewModel(Me, oneProp, _ActualViewAction)
        If Not dataView.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
            If currentlyEditingThisItem < 0 Then
                _SolidProps.Add(dataView.OneSolidProperty)
            Else
                _SolidProps(currentlyEditingThisItem) = dataView.OneSolidProperty
            End If
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertiesViewModel, List(Of String))(Function(obj) obj.Name))
            CurrentName = dataView.OneSolidProperty.name
            Return True
        End If
        Return False
    End Function

    Protected Overrides Sub AddNew()
        Dim oneProp As SOLIDPROPERTYARRAY = Nothing
        ' The program fills the default values, and the name becomes the first free SOLIDn: with
        ' SOLID1 and SOLID2 live, it is SOLID3.
        CallBackDefinitions.GetInitializedSolidProp(oneProp)
        oneProp.name = GetDefaultName()
        oneProp.alive = True
        currentlyEditingThisItem = -1
        EditProperty(oneProp)
    End Sub

    Protected Overrides Sub AddCopy()
        If _CurrentListIndex < 0 Then Exit Sub
        ' The copy starts from the selected entry and gets a new default name. It is appended as a
        ' new item because currentlyEditingThisItem is -1.
        Dim oneProp As SOLIDPROPERTYARRAY = _SolidProps(_CurrentListIndex)
        oneProp.name = GetDefaultName()
        currentlyEditingThisItem = -1
        EditProperty(oneProp)
    End Sub

    Protected Overrides Sub ModifyShow()
        If _CurrentListIndex < 0 Then Exit Sub
        ' Setting the index lets DuplicateName skip the item's own name and makes EditProperty
        ' replace the entry in place.
        currentlyEditingThisItem = _CurrentListIndex
        EditProperty(_SolidProps(_CurrentListIndex))
    End Sub

    ''' <summary>
    ''' Marks the selected property deleted when the program allows it, and selects a neighbour.
    ''' </summary>
    Protected Overrides Sub Delete()
        If _CurrentListIndex < 0 Then Exit Sub
        ' Only items that came from the program (program index within NumberSolidProps, which
        ' changes only in OK) need the program's consent. Items added in this dialog are deleted
        ' without asking.
        If _CurrentListIndex + 1 <= SAPData.NumberSolidProps Then
            Dim message As String = ""
            If Not CallBackDefinitions.OKToDeleteSolidProperty(_CurrentListIndex + 1, message) Then
                If message <> "" Then cPgmMsgBox.Display(message, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        Dim oneProp As SOLIDPROPERTYARRAY = _SolidProps(_CurrentListIndex)
        oneProp.alive = False
        _SolidProps(_CurrentListIndex) = oneProp
        ' Neighbour choice in the sorted names: from [A, B, C], deleting B selects C and deleting
        ' C selects B. Deleting the only name selects "", which gives index -1.
        Dim position As Integer = savedNameList.FindIndex(Function(n) StrCompX(n, _SelectedName, CompareMethod.Text) = 0)
        Dim newCurrentName As String = ""
        If position >= 0 AndAlso position < savedNameList.Count - 1 Then
            newCurrentName = savedNameList(position + 1)
        ElseIf position > 0 Then
            newCurrentName = savedNameList(position - 1)
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertiesViewModel, List(Of String))(Function(obj) obj.Name))
        CurrentName = newCurrentName
    End Sub

    Protected Overrides Sub ShowTable()
        Throw New NotImplementedException("Show table is not available")
    End Sub

    Protected Overrides Sub OK()
        ' The count includes dead entries, and element 0 of the resized array is not filled. List
        ' entry i goes to program index i + 1.
        SAPData.NumberSolidProps = _SolidProps.Count
        ReDim Preserve SAPData.SolidProp(SAPData.NumberSolidProps)
        For i As Integer = 0 To _SolidProps.Count - 1
            SAPData.SolidProp(i + 1) = _SolidProps(i)
        Next i
        CallBackDefinitions.SetSolidProps(SAPData.NumberSolidProps, SAPData.SolidProp)
        ViewCancelled = False
        If _View IsNot Nothing Then _View.Close()
        Events.RaiseOneEvent(Events.eEvent.SolidPropertiesChanged)
    End Sub

    Public Overrides Function DuplicateName(ByVal proposedName As String, Optional showMessage As Boolean = True) As Boolean
        For i As Integer = 0 To _SolidProps.Count - 1
            ' Names are compared with CompareMethod.Text. Dead items and the item being edited are
            ' skipped. GetDefaultName calls this with showMessage False.
            If i <> currentlyEditingThisItem AndAlso _SolidProps(i).alive AndAlso StrCompX(_SolidProps(i).name, proposedName, CompareMethod.Text) = 0 Then
                If showMessage Then cPgmMsgBox.Display(String.Format(GetTranslation("The name {0} is already in use."), proposedName), MsgBoxStyle.Exclamation)
                Return True
            End If
        Next i
        Return False
    End Function

    Protected Overrides Function GetDefaultNameRoot() As String
        Return "SOLID"
    End Function

    Protected Overrides Sub SetCurrentListIndex()
        ' Takes the first entry whose name matches, dead entries included. It sets the property
        ' rather than the field, so ItemIsSelected and the Add Copy and Modify/Show commands are
        ' re-raised.
        For i As Integer = 0 To _SolidProps.Count - 1
            If StrCompX(_SelectedName, _SolidProps(i).name, CompareMethod.Text) = 0 Then
                CurrentListIndex = i
                Exit Sub
            End If
        Next i
        CurrentListIndex = -1
    End Sub

End Class
End Namespace
