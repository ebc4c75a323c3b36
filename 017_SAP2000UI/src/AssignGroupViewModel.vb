' Backs the dialog that assigns the currently selected point, line, area, solid and nonlinear link
' objects to one or more groups, on top of ViewModelBaseAssignProperties. The group list is filled
' from the SAPData group table. The commands decide from the object selection and the chosen name
' whether Apply may run. Apply turns the list box's selected group names into indices and passes
' them, with the chosen apply option, to CallBackDefinitions.AssignGroup. The option is kept in a
' shared field, so each new dialog starts with the option last applied.
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

Public Class AssignGroupViewModel
    Inherits ViewModelBaseAssignProperties

    Sub New()
        MyBase.New()
        Call DoNewActions()
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        Call DoNewActions()
    End Sub

    ''' <summary>
    ''' Shared by all instances. Apply writes it and CreateTheView reads it back, and it stays
    ''' Replace until the first assignment goes ahead.
    ''' </summary>
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    Private Sub DoNewActions()
        ' Both constructors call this after the base constructor, so every instance runs
        ' PropertiesChanged whenever GroupsChanged is raised.
        AddHandler Events.GroupsChanged, AddressOf PropertiesChanged
    End Sub

    Protected Overrides Sub CreateTheView()
        ' Restores the saved option through the field, without a change notification, before the
        ' view is created.
        _ApplyOption = SavedApplyOption
        CreateView(ViewEnum.AssignGroup, Nothing)
    End Sub

    Private _ApplyOption As eApplyOption
    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            _ApplyOption = value
            Me.OnPropertyChanged(GetPropertyName(Of AssignGroupViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        End Set
    End Property

    ''' <summary>
    ''' Whether the command can run is fixed by the name captured when the command is built, not by
    ''' later changes to _SelectedName.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Private _SelectedName As String
        Public Sub New(ByVal action As Action, ByVal selectedName As String)
            MyBase.New(action)
            _SelectedName = selectedName
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Needs at least one selected object of the five kinds and a non-empty captured name.
            ' For example, 0 points and 3 lines with name "G1" gives True, while 3 lines with an
            ' empty name gives False.
            Return (SAPData.NumberSelectedPointObjects + SAPData.NumberSelectedLineObjects + SAPData.NumberSelectedAreaObjects + SAPData.NumberSelectedSolidObjects + SAPData.NumberSelectedNLLinkObjects > 0) AndAlso _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
        End Function
    End Class
    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            ' Each read builds a new delegate holding the current _SelectedName. A change
            ' notification for this property is what makes bound controls pick up a changed name.
            Return New ApplyCommandDelegate(AddressOf Apply, _SelectedName)
        End Get
    End Property

    ''' <summary>
    ''' Always executable, and used for both the OK and Define commands.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class
    Public ReadOnly Property OKCommandGroup() As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf OK)
        End Get
    End Property
    Public ReadOnly Property DefineCommandGroup() As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf Define)
        End Get
    End Property
#Region " Title text "
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignToGroups"
        End Get
    End Property

    Public ReadOnly Property txtAssigntoGroups() As String
        Get
            Return GetTranslation("Assign to Groups")
        End Get
    End Property
#End Region

#Region " Controls text "

    Public ReadOnly Property ListBoxName() As String
        Get
            Return "lstGroups"
        End Get
    End Property

    Public ReadOnly Property txtAddtoGroup() As String

        Get
            Return GetTranslation("Add to Group")
        End Get
    End Property

    Public ReadOnly Property txtReplaceGroup() As String
        Get
            Return GetTranslation("Replace Group")
        End Get
    End Property

    Public ReadOnly Property txtDeletefromGroup() As String
        Get
            Return GetTranslation("Delete from Group")
        End Get
    End Property

    Public ReadOnly Property txtDefineGroups() As String
        Get
            Return GetTranslation("Define Groups...")
        End Get
    End Property
#End Region

#Region " Help Topics "
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Assign_Structure_Groups
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Assigning_objects_to_tendon_groups
        End Get
    End Property
#End Region

#Region " Control Procedures "
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedPointObjects + SAPData.NumberSelectedLineObjects + SAPData.NumberSelectedAreaObjects + SAPData.NumberSelectedSolidObjects + SAPData.NumberSelectedNLLinkObjects
    End Function

    ''' <summary>
    ''' Group data is first refreshed from the callback into SAPData.Groop. The loop starts at index
    ''' 2, so lower entries are never listed. Every name goes to originalList and only alive ones to
    ''' the shown list. For example, with NumberGroups 4 and entry 3 not alive, originalList gets
    ''' entries 2, 3 and 4, and the shown list gets 2 and 4.
    ''' </summary>
    Protected Overrides Sub FillNameList(nameList As List(Of String), originalList As List(Of String))
        Call CallBackDefinitions.GetGroups(SAPData.NumberGroups, SAPData.Groop)
        Dim j As Integer
        For j = 2 To SAPData.NumberGroups
            originalList.Add(SAPData.Groop(j).gname)
            If SAPData.Groop(j).alive Then
                _NameList.Add(SAPData.Groop(j).gname)
            End If
        Next j
        Call AfterFillNameList()
    End Sub

    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        Me.OnPropertyChanged(GetPropertyName(Of AssignGroupViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Define()
        ' The define dialog can add or remove groups, so afterwards the Apply state and the
        ' disabled-reason text are re-evaluated.
        Call CallBackDefinitions.ShowDefineGroupsForm()
        Call UpdateApply()
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssignProperties, String)(Function(obj) obj.ReasonApplyButtonIsDisabled))
    End Sub

    Protected Overrides Sub OK()
        ' When there is no view, validation is skipped. Apply gets fromOK True, so an empty
        ' selection closes without a message, and ViewCancelled becomes False even when nothing
        ' was assigned.
        If _View Is Nothing OrElse ValidateView(_View) Then
            If ApplyCommand.CanExecute(Nothing) Then Apply(True)
            ViewCancelled = False
            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub

    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' In VB a Nothing string equals "", so this also covers no name. The message appears
            ' only for the Apply button and only when there are groups to pick from. Otherwise the
            ' method returns silently.
            If _SelectedName = "" Then
                If Not fromOK And _NameList.Count > 0 Then
                    Call cPgmMsgBox.Display("Please select a group to which assignments will be made!", MsgBoxStyle.Exclamation, "", False)
                    Exit Sub
                End If
                Exit Sub
            End If
            ' The option is saved only when an assignment actually goes ahead.
            SavedApplyOption = _ApplyOption
            If TypeOf Me.View Is AssignGroupView Then
                ' Get the indices of the selected groups
                Dim gnumbers As New List(Of Integer)
                Dim theListBox As System.Windows.Controls.ListBox = CType(View, AssignGroupView).lstGroups
                Dim i As Integer
                Dim groupIndex As Integer
                ' Each selected item's text is resolved to its index in the group table, in
                ' selection order. Two selected names therefore give a two-element list that is
                ' passed in a single AssignGroup call.
                For i = 0 To theListBox.SelectedItems.Count - 1
                    groupIndex = CallBackDefinitions.GetIndex("Groop", SAPData.NumberGroups, CStr(theListBox.SelectedItems(i)))
                    gnumbers.Add(groupIndex)
                Next i
                Call CallBackDefinitions.AssignGroup(gnumbers, SavedApplyOption)
            End If
        End If
    End Sub

    Protected Overrides Sub DoApplyCallBack(propertyIndex As Integer)

    End Sub
    Protected Overrides Sub SetAllowNone()
        _AllowNone = False
    End Sub

    Protected Overrides Function GetPropertyIndex(propertyName As String) As Integer
        ' Uses the same name-to-index lookup that Apply uses for the selected groups.
        Return CallBackDefinitions.GetIndex("Groop", SAPData.NumberGroups, propertyName)
    End Function
#End Region

End Class
End Namespace
