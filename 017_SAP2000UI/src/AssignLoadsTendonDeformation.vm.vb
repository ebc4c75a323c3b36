' Runs the dialog for assigning axial deformation loads to selected tendons, on top of
' AssignLoadsDeformationBaseViewModel. Shared fields keep the last include-axial flag, axial
' value, load pattern and apply option across instances, and each new instance restores them
' before it builds the pattern list and view. Applying first copies the current values into that
' shared state, then builds a TYDefLoad with only the axial component and passes it to the
' assignment callback. The Apply command is enabled only while the model is unlocked and at least
' one tendon is selected.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class AssignLoadsTendonDeformationViewModel
        Inherits AssignLoadsDeformationBaseViewModel

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        Private Sub DoNewActions()
            ' Restores the remembered values before the pattern list is built, so the saved load
            ' pattern name is the requested selection.
            _IncludeAxial = SavedIncludeAxial
            _SelectedLoadPatternName = SavedSelectedLoadPatternName
            _ApplyOption = SavedApplyOption

            UpdateLoadPatternNameList(_SelectedLoadPatternName)

            ' The view is created only after the fields and the list are ready.
            CreateView(ViewEnum.AssignLoadsTendonDeformation, Nothing)

            ' Subscribes this instance to global pattern changes so its load pattern list stays
            ' current.
            AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        End Sub

        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                ' Each read creates a new command, so UpdateApply's property notification makes
                ' bindings fetch a fresh one.
                Return New AssignCommandDelegate(Sub() Apply(False))
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "AssignTendonDeformationLoads"
            End Get
        End Property

        Public ReadOnly Property txtAssignTendonDeformationLoads() As String
            Get
                Return GetTranslation("Assign Tendon Deformation Loads")
            End Get
        End Property

        Public ReadOnly Property txtReplacestendondeformationloadsthatareassignedtothespecifiedloadpattern() As String
            Get
                Return GetTranslation("Replaces tendon deformation loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public ReadOnly Property txtDeletestendondeformationloadsthatareassignedtothespecifiedloadpattern() As String
            Get
                Return GetTranslation("Deletes tendon deformation loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.LoadAssignTendonDeformation
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Frame_Tendon_Loads_Deformation
            End Get
        End Property

        Protected Overrides Function NumberSelectedObjects() As Integer
            ' Counts selected tendons, which is also the count that CanExecute uses to gate Apply.
            Return SAPData.NumberSelectedTendonObjects
        End Function

        Protected Overrides Sub ResetFormToDefaultValues()

            MyBase.ResetFormToDefaultValues()

        End Sub

        ''' <summary>
        ''' Copies the current values into the shared fields so the next dialog instance, and
        ''' DoApplyCallBack, see them.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()

            SavedIncludeAxial = _IncludeAxial
            SavedAxial = _Axial.Value
            SavedSelectedLoadPatternName = _SelectedLoadPatternName
            SavedApplyOption = _ApplyOption

        End Sub

        Public Sub SetSelectedName(inValue As String)
            SelectedLoadPatternName = inValue
            ' Writes the saved name too, so GetSavedSelectedLoadPatternName returns the new value
            ' in later list rebuilds.
            SavedSelectedLoadPatternName = inValue
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTendonDeformationViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Sub

        ''' <summary>
        ''' Refreshes Apply's enabled state, for example after the selection or the lock state
        ''' changes.
        ''' </summary>
        Protected Overrides Sub UpdateApply()

            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTendonDeformationViewModel, AssignLoadsTendonDeformationViewModel.AssignCommandDelegate)(Function(obj) obj.ApplyCommand))

        End Sub

        Protected Overrides Sub DoApplyCallBack()

            Dim currentForceDefinePointLoad As CSIMDIForm.SAP2000Form.TYDefLoad
            Dim selectedLoadPatternIndexNumber As Integer

            ' Must run first, because every value below is read from the shared fields rather than
            ' from the instance.
            SaveSharedData()

            ' Converts the saved pattern name into its SAPData load pattern index for the load
            ' record.
            selectedLoadPatternIndexNumber = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' First, set up the point load data...

            currentForceDefinePointLoad = New CSIMDIForm.SAP2000Form.TYDefLoad()

            currentForceDefinePointLoad.Initialize()

            currentForceDefinePointLoad.lc = selectedLoadPatternIndexNumber

            ' setup local force specific data

            currentForceDefinePointLoad.dof(1) = SavedIncludeAxial

            ' Only slot 1 (axial) is set. The other components keep whatever Initialize gave them.
            currentForceDefinePointLoad.d(1) = SavedAxial

            ' assign tendon deformation loads to selected tendons...

            CallBackDefinitions.AssignLoadsTendonDeformation.Invoke(currentForceDefinePointLoad, _
                                              SavedApplyOption)

        End Sub

        Protected Overrides Function GetSavedAxial() As Double
            Return SavedAxial
        End Function

        ''' <summary>
        ''' Tendons take axial deformation only, so every other component reports a saved value of
        ''' zero.
        ''' </summary>
        Protected Overrides Function GetSavedShear22() As Double
            Return 0.0
        End Function

        Protected Overrides Function GetSavedShear33() As Double
            Return 0.0
        End Function

        Protected Overrides Function GetSavedTorsion() As Double
            Return 0.0
        End Function

        Protected Overrides Function GetSavedMoment22() As Double
            Return 0.0
        End Function

        Protected Overrides Function GetSavedMoment33() As Double
            Return 0.0
        End Function

        Protected Overrides Function GetSavedSelectedLoadPatternName() As String
            Return SavedSelectedLoadPatternName
        End Function

        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                ' Both conditions are required: an unlocked model and at least one selected
                ' tendon.
                Return ModelIsUnlockedShared AndAlso (SAPData.NumberSelectedTendonObjects > 0)
            End Function
        End Class

        ''' <summary>
        ''' Shared fields persist for the life of the process and are common to every instance of
        ''' this dialog.
        ''' </summary>
        Private Shared SavedIncludeAxial As Boolean = True
        Private Shared SavedAxial As Double = 0.0
        Private Shared SavedSelectedLoadPatternName As String = ""
        Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    End Class
End Namespace
