' Drives a dialog that picks two linear analysis cases, one for forces and one for displacements,
' plus a value type and a show-values flag, and asks the host to draw a virtual work diagram from
' them. Construction copies class-wide saved settings into instance fields, builds the case list
' from host callbacks, creates the view and subscribes to host events. Apply validates the view,
' copies the instance selections into the shared fields and passes those shared values to the
' host, so the next dialog opens with the last applied settings. Command properties return a new
' object on every read, with CanExecute fixed when the object is made, so raising the property
' change is what makes the UI see new enablement.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class DisplayVirtualWorkViewModel
    Inherits ViewModelBaseDisplay

    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters: the shared saved values must be in the fields before UpdateCaseNameList runs,
    ''' because it keeps a saved case name only if that case is still in the list. Otherwise it
    ''' replaces the name with the first listed case.
    ''' </summary>
    Protected Sub DoNewActions()
        _SelectedForceCaseName = SavedSelectedForceCaseName
        _SelectedDisplCaseName = SavedSelectedDisplCaseName
        _ValueType = SavedValueType
        _IsShowValues = SavedIsShowValues

        ' While this flag is True, UpdateCaseNameList writes the backing fields directly instead
        ' of going through the property setters.
        _FormLoading = True
        UpdateCaseNameList("", "")
        _FormLoading = False

        Dim namedSetExists As Boolean
        ' The host reports through the ByRef argument whether a virtual work named set exists.
        ' ShowNamedSetCommand reads the cached result to decide whether it can run.
        CallBackDefinitions.NamedSetVirtualWorkExists(namedSetExists)
        _NamedSetVirtualWorkExists = namedSetExists

        CreateView(ViewEnum.DisplayVirtualWork, Nothing)

        AddHandler Events.AnalysisCasesChanged, AddressOf CaseChanged
        AddHandler Events.ModelUnlocked, AddressOf ModelWasUnlocked
        AddHandler Events.PWChanged, AddressOf PWChanged
        ' _CurrentPWDataIsForForm starts False, so the setter, and its notifications, run here
        ' only when the host reports True.
        CheckCurrentPWDataIsForForm()
    End Sub

    Private _FormLoading As Boolean

    Private _CaseNameList As New List(Of String)
    ''' <summary>
    ''' Returns a copy on each read, so callers cannot change the internal list. A binding that
    ''' re-reads after the change notification gets a new list instance.
    ''' </summary>
    Public ReadOnly Property CaseNameList As List(Of String)
        Get
            Dim tempList = New List(Of String)
            For i = 0 To _CaseNameList.Count - 1
                tempList.Add(_CaseNameList(i))
            Next
            Return tempList
        End Get
    End Property

    Private _SelectedForceCaseName As String
    Public Property SelectedForceCaseName As String
        Get
            Return _SelectedForceCaseName
        End Get
        Set(ByVal Value As String)
            _SelectedForceCaseName = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
                 (Function(obj) obj.SelectedForceCaseName))
        End Set
    End Property
    Private _SelectedDisplCaseName As String
    Public Property SelectedDisplCaseName As String
        Get
            Return _SelectedDisplCaseName
        End Get
        Set(ByVal Value As String)
            _SelectedDisplCaseName = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
                (Function(obj) obj.SelectedDisplCaseName))
        End Set
    End Property

    ''' <summary>
    ''' Shared by every instance in the process and empty at start. Only SaveSharedData changes them
    ''' for good, and ResetFormToDefaultValues blanks them only briefly.
    ''' </summary>
    Private Shared SavedSelectedForceCaseName As String = ""
    Private Shared SavedSelectedDisplCaseName As String = ""
    ''' <summary>
    ''' Attribute used on eValueType members. Its MyType override ties each description to this view
    ''' model's type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayVirtualWorkViewModel)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Members start at 1, so the default value 0 matches no member. Fields are set from
    ''' SavedValueType, which defaults to Relative.
    ''' </summary>
    Public Enum eValueType
        <cDescription("Relative")> Relative = 1
        <cDescription("Absolute")> Absolute = 2
    End Enum
    Private _ValueType As eValueType
    Private Shared SavedValueType As eValueType = eValueType.Relative
    Public Property ValueType As eValueType
        Get
            Return _ValueType
        End Get
        Set(ByVal Value As eValueType)
            _ValueType = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, eValueType) _
                (Function(obj) obj.ValueType))
        End Set
    End Property

    Private _IsShowValues As Boolean
    Private Shared SavedIsShowValues As Boolean = True
    Public Property IsShowValues As Boolean
        Get
            Return _IsShowValues
        End Get
        Set(ByVal Value As Boolean)
            _IsShowValues = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
                (Function(obj) obj.IsShowValues))
        End Set
    End Property

    ''' <summary>
    ''' Depends only on the force case. NoCaseExists is always its exact opposite.
    ''' </summary>
    Public ReadOnly Property CaseExists As Boolean
        Get
            Return SelectedForceCaseName IsNot Nothing AndAlso SelectedForceCaseName <> ""
        End Get
    End Property
    Public ReadOnly Property NoCaseExists As Boolean
        Get
            Return SelectedForceCaseName Is Nothing OrElse SelectedForceCaseName = ""
        End Get
    End Property

    ''' <summary>
    ''' Cached result of the host's named set check, refreshed at construction and after
    ''' SaveNamedSet.
    ''' </summary>
    Private _NamedSetVirtualWorkExists As Boolean
    Private _CurrentPWDataIsForForm As Boolean
    Public Property CurrentPWDataIsForForm As Boolean
        Get
            Return _CurrentPWDataIsForForm
        End Get
        Set(value As Boolean)
            ' ResetFormtoCurrentWindowSettingsIsEnabled is derived from this value, so its change
            ' is raised here as well.
            _CurrentPWDataIsForForm = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
                (Function(obj) obj.CurrentPWDataIsForForm))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
                (Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        End Set
    End Property

    ''' <summary>
    ''' True only when a force case is selected and the host says its current display is a virtual
    ''' work display.
    ''' </summary>
    Public ReadOnly Property ResetFormtoCurrentWindowSettingsIsEnabled As Boolean
        Get
            Return CaseExists AndAlso CurrentPWDataIsForForm
        End Get
    End Property
#Region "Commands"
    Public ReadOnly Property SaveNamedSetCommand As ViewModelBase.DelegateCommand
        Get
            Return New ViewModelBase.DelegateCommand(AddressOf SaveNamedSet)
        End Get
    End Property
    Public ReadOnly Property ShowNamedSetCommand As ShowNamedSetCommandDelegate
        Get
            ' The flag is captured when the command is built. A later change to
            ' _NamedSetVirtualWorkExists shows only after this property is re-read.
            Return New ShowNamedSetCommandDelegate(AddressOf ShowNamedSet, _NamedSetVirtualWorkExists)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand As ViewModelBase.DelegateCommand
        Get
            Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            ' CanExecute of this command always returns True.
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property
    ''' <summary>
    ''' Stores whether a case was selected when the command was built. CanExecute returns that
    ''' snapshot and ignores its parameter.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Dim _IsCaseSelected As Boolean

        Public Sub New(action As Action, isCaseSelected As Boolean)
            MyBase.New(action)
            _IsCaseSelected = isCaseSelected
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _IsCaseSelected
        End Function
    End Class
    Public Overridable ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' Only the force case is checked here. Apply also needs a displacement case name
            ' before it calls the host.
            Dim isCaseSelected = SelectedForceCaseName IsNot Nothing AndAlso SelectedForceCaseName <> ""
            Return New ApplyCommandDelegate(AddressOf Apply, isCaseSelected)
        End Get
    End Property
    Public Class OKCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Dim _IsCaseSelected As Boolean

        Public Sub New(action As Action, isCaseSelected As Boolean)
            MyBase.New(action)
            _IsCaseSelected = isCaseSelected
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _IsCaseSelected
        End Function
    End Class
    Public ReadOnly Property OKCommand As OKCommandDelegate
        Get
            Dim isCaseSelected = SelectedForceCaseName IsNot Nothing AndAlso SelectedForceCaseName <> ""
            Return New OKCommandDelegate(AddressOf OK, isCaseSelected)
        End Get
    End Property

    Public Class ShowNamedSetCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Private _NamedSetExists As Boolean
        Public Sub New(action As Action, namedSetExists As Boolean)
            MyBase.New(action)
            _NamedSetExists = namedSetExists
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _NamedSetExists
        End Function
    End Class
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class
#End Region
#Region "Include For Form"
#Region "Localize Text"
    Public ReadOnly Property txtDisplayVirtualWorkDiagram As String
        Get
            ' Each label is looked up by its English text through GetTranslation.
            Return GetTranslation("Display Virtual Work Diagram")
        End Get
    End Property
    Public ReadOnly Property txtVirtualWorkLoadCases As String
        Get
            Return GetTranslation("Virtual Work Load Cases")
        End Get
    End Property
    Public ReadOnly Property txtForces As String
        Get
            Return GetTranslation("Forces")
        End Get
    End Property
    Public ReadOnly Property txtDisplacements As String
        Get
            Return GetTranslation("Displacements")
        End Get
    End Property
    Public ReadOnly Property txtNoCaseWithResultsExists As String
        Get
            Return GetTranslation("No Case With Results Exists")
        End Get
    End Property
    Public ReadOnly Property txtValueType As String
        Get
            Return GetTranslation("Value Type")
        End Get
    End Property
    Public ReadOnly Property txtRelative As String
        Get
            Return GetTranslation("Relative")
        End Get
    End Property
    Public ReadOnly Property txtAbsolute As String
        Get
            Return GetTranslation("Absolute")
        End Get
    End Property
    Public ReadOnly Property txtShowValues As String
        Get
            Return GetTranslation("Show Values")
        End Get
    End Property
    Public ReadOnly Property txtNamedSets As String
        Get
            Return GetTranslation("Named Sets")
        End Get
    End Property
    Public ReadOnly Property txtShowNamedSet As String
        Get
            Return GetTranslation("Show Named Set...")
        End Get
    End Property
    Public ReadOnly Property txtSaveNamedSet As String
        Get
            Return GetTranslation("Save Named Set...")
        End Get
    End Property
    Public ReadOnly Property txtResetFormtoCurrentWindowSettings As String
        Get
            Return GetTranslation("Reset Form to Current Window Settings")
        End Get
    End Property

#End Region
#End Region
#Region "View Model Functions"
#Region "Implement these functions in the child class"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayVirtualWorkDiagram"
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayVirtualWorkDiagram
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayVirtualWorkDiagram
        End Get
    End Property

    ''' <summary>
    ''' Passes the current selections as the desired names, so both stay selected if their cases are
    ''' still valid after the host's case list changes.
    ''' </summary>
    Private Sub CaseChanged()
        Me.UpdateCaseNameList(_SelectedForceCaseName, _SelectedDisplCaseName)
    End Sub
    ''' <summary>
    ''' Rebuilds the list of usable cases, then picks each selection in this order: the desired
    ''' name, then the shared saved name, then the first listed case. It ends by raising every
    ''' property that depends on the selections.
    ''' </summary>
    Private Sub UpdateCaseNameList(desiredForceCaseName As String, desiredDisplCaseName As String)
        _CaseNameList.Clear()
        ' The host fills the count and the case array. The loop below reads indices 1 through the
        ' count.
        CallBackDefinitions.GetAnalysisCases(SAPData.NumberAnalysisCases, SAPData.AnalysisCase)
        For i = 1 To SAPData.NumberAnalysisCases
            ' A case is listed only if it is alive, is a linear load case and has results
            ' available. For example, with A (linear, results), B (nonlinear) and C (linear, no
            ' results), the list is [A].
            If SAPData.AnalysisCase(i).alive AndAlso SAPData.AnalysisCase(i).casetype = CSIMDIForm.cEnumerations.eLoadCaseType.LOAD_LINEAR AndAlso
                SAPData.AnalysisCase(i).resultsavailable Then
                _CaseNameList.Add(SAPData.AnalysisCase(i).name)
            End If
        Next
        If _CaseNameList.Count > 0 Then
            Dim caseToSet As String = ""
            ' Try to override the selection with the desired case
            If desiredForceCaseName <> "" AndAlso _CaseNameList.Contains(desiredForceCaseName) Then
                caseToSet = desiredForceCaseName
            ElseIf SavedSelectedForceCaseName <> "" AndAlso _CaseNameList.Contains(SavedSelectedForceCaseName) Then
                caseToSet = SavedSelectedForceCaseName
            End If
            If caseToSet <> "" Then
                ' During loading the field is set directly, skipping the setter's own
                ' notification. The batch of notifications below still runs in both paths.
                If _FormLoading Then
                    _SelectedForceCaseName = caseToSet
                Else
                    SelectedForceCaseName = caseToSet
                End If
            Else
                If _FormLoading Then
                    _SelectedForceCaseName = _CaseNameList(0)
                Else
                    SelectedForceCaseName = _CaseNameList(0)
                End If
            End If
            ' The displacement case is resolved on its own with the same order of choices, so both
            ' selections may end up as the same case.
            caseToSet = ""
            ' Try to override the selection with the desired case
            If desiredDisplCaseName <> "" AndAlso _CaseNameList.Contains(desiredDisplCaseName) Then
                caseToSet = desiredDisplCaseName
            ElseIf SavedSelectedDisplCaseName <> "" AndAlso _CaseNameList.Contains(SavedSelectedDisplCaseName) Then
                caseToSet = SavedSelectedDisplCaseName
            End If
            If caseToSet <> "" Then
                If _FormLoading Then
                    _SelectedDisplCaseName = caseToSet
                Else
                    SelectedDisplCaseName = caseToSet
                End If
            Else
                If _FormLoading Then
                    _SelectedDisplCaseName = _CaseNameList(0)
                Else
                    SelectedDisplCaseName = _CaseNameList(0)
                End If
            End If
        Else
            ' With no usable case, both names become Nothing. CaseExists then turns False, and OK
            ' and Apply become disabled.
            _SelectedForceCaseName = Nothing
            _SelectedDisplCaseName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
            (Function(obj) obj.SelectedForceCaseName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
            (Function(obj) obj.SelectedDisplCaseName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, List(Of String)) _
            (Function(obj) obj.CaseNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
                (Function(obj) obj.CaseExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
            (Function(obj) obj.NoCaseExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
            (Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        ' Raising OKCommand and ApplyCommand makes bindings fetch new commands, whose CanExecute
        ' reflects the selection just made.
        UpdateOK()
        UpdateApply()

    End Sub

    Private Sub CheckCurrentPWDataIsForForm()
        Dim currentDataIsForForm As Boolean = CallBackDefinitions.IsCurrentDisplayVirtualWork()
        ' Assigns only when the host's answer differs, so an unchanged state raises no
        ' notifications.
        If currentDataIsForForm <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = currentDataIsForForm
        End If
    End Sub
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' When there is no view, the validation step is skipped and the apply goes ahead.
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' The shared values are saved first because the host call below reads them, and later
            ' dialogs open from them too.
            SaveSharedData()
            ' Apply to current window
            If SavedSelectedForceCaseName IsNot Nothing AndAlso SavedSelectedForceCaseName <> "" AndAlso
                SavedSelectedDisplCaseName IsNot Nothing AndAlso SavedSelectedDisplCaseName <> "" Then
                CallBackDefinitions.DisplayVirtualWork(SavedSelectedForceCaseName, SavedSelectedDisplCaseName, SavedValueType, SavedIsShowValues)
                ' Rechecked after drawing so the reset-to-window option reflects the display just
                ' made.
                CheckCurrentPWDataIsForForm()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies all four dialog values into the shared fields that later instances start from.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        ' Save the last used function data in shared variables
        SavedSelectedForceCaseName = _SelectedForceCaseName
        SavedSelectedDisplCaseName = _SelectedDisplCaseName
        SavedValueType = _ValueType
        SavedIsShowValues = _IsShowValues
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        ' Notifying the property makes the UI read a new ApplyCommand, whose stored flag reflects
        ' the current force case.
        OnPropertyChanged(NameOf(ApplyCommand))
    End Sub
    Protected Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(NameOf(OKCommand))
    End Sub
    Protected Overrides Sub UnitsWereChanged()
        ' Nothing to do
    End Sub
    ''' <summary>
    ''' Blanks the shared names so UpdateCaseNameList falls back to the first listed case, then
    ''' restores them, so the last applied settings stay unchanged until the next Apply.
    ''' _FormLoading is False here, so the setters run.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        Dim savedForceCaseName As String = SavedSelectedForceCaseName
        Dim savedDisplCaseName As String = SavedSelectedDisplCaseName
        SavedSelectedForceCaseName = ""
        SavedSelectedDisplCaseName = ""
        UpdateCaseNameList("", "")
        SavedSelectedForceCaseName = savedForceCaseName
        SavedSelectedDisplCaseName = savedDisplCaseName
        ' These match the shared defaults, Relative and True.
        _ValueType = eValueType.Relative
        _IsShowValues = True
        OnPropertyChangedForReset()
    End Sub
    ''' <summary>
    ''' Re-raises the four dialog values, then refreshes OK and Apply so their enablement follows
    ''' the new force case.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
            (Function(obj) obj.SelectedForceCaseName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, String) _
            (Function(obj) obj.SelectedDisplCaseName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, eValueType) _
            (Function(obj) obj.ValueType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, Boolean) _
            (Function(obj) obj.IsShowValues))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, OKCommandDelegate) _
                (Function(obj) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayVirtualWorkViewModel, ApplyCommandDelegate) _
                (Function(obj) obj.ApplyCommand))
    End Sub
    Private Sub ResetFormToCurrentWindowSettings()
        Dim itemName As String = ""
        Dim desiredItemName As String = ""
        Dim currentValueType As eValueType
        Dim currentIsShowValues As Boolean
        ' The host returns True only when it has a current virtual work display. It fills the
        ' force case into itemName and the displacement case into desiredItemName.
        If CallBackDefinitions.GetCurrentDisplayVirtualWork(itemName, desiredItemName, currentValueType, currentIsShowValues) Then
            ' The returned names are not checked against _CaseNameList.
            _SelectedForceCaseName = itemName
            _SelectedDisplCaseName = desiredItemName
            _ValueType = currentValueType
            _IsShowValues = currentIsShowValues
            OnPropertyChangedForReset()
        End If

    End Sub
    ''' <summary>
    ''' Saves the instance values, not the shared ones. It then asks the host again whether a named
    ''' set exists and re-raises ShowNamedSetCommand, so the command is rebuilt with the new flag.
    ''' </summary>
    Private Sub SaveNamedSet()
        CallBackDefinitions.SaveNamedSetVirtualWork(_SelectedForceCaseName, _SelectedDisplCaseName, _ValueType, _IsShowValues)
        Dim namedSetExists As Boolean
        CallBackDefinitions.NamedSetVirtualWorkExists(namedSetExists)
        _NamedSetVirtualWorkExists = namedSetExists
        ShowNamedSetCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(NameOf(ShowNamedSetCommand))
    End Sub
    Private Sub ShowNamedSet()
        Dim itemName As String = ""
        Dim desiredItemName As String = ""
        Dim setValueType As eValueType
        Dim setIsShowValues As Boolean
        ' Fields change only when the host returns True. Otherwise the dialog keeps its current
        ' values.
        If CallBackDefinitions.ShowNamedSetVirtualWork(itemName, desiredItemName, setValueType, setIsShowValues) Then
            _SelectedForceCaseName = itemName
            _SelectedDisplCaseName = desiredItemName
            _ValueType = setValueType
            _IsShowValues = setIsShowValues
            OnPropertyChangedForReset()
        End If

    End Sub

    Private Sub ModelWasUnlocked()
        ' Unlocking the model closes an open dialog by cancelling it. When no view exists, nothing
        ' happens.
        If _View IsNot Nothing Then Cancel()
    End Sub
    Private Sub PWChanged()
        ' The host display changed, so check again whether it still shows this dialog's kind of
        ' data.
        CheckCurrentPWDataIsForForm()
    End Sub
#End Region
#End Region


End Class
End Namespace
