' Backs the dialog that sets how output stations are placed along the selected cable objects:
' either by a maximum spacing or by a minimum number of stations. The choices live in instance
' fields bound to the view. Shared Saved fields carry the last applied values from one dialog
' instance to the next. The constructors restore the saved option before the view is created,
' SetTextBox seeds the two numeric boxes from the saved values, and Apply validates the view,
' copies the fields into the shared state and passes that state to the assignment callback.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZenvoTia.cUnits
Imports CSIMDIForm

Namespace SAP2000UI
    Public Class AssignCableOutputStationsViewModel
        Inherits ViewModelBaseAssign

#Region "ViewModel - Constructors"

        Sub New()
            MyBase.New(eViewAction.NotOK)
            DoNewActions()
        End Sub

        Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Both constructors run this. The option is copied before CreateView, so the new view
        ''' opens on the choice from the last Apply.
        ''' </summary>
        Private Sub DoNewActions()
            _OutputStationOption = SavedOutputStationOption
            CreateView(ViewEnum.AssignCableOutputStations, Nothing)
        End Sub

#End Region

#Region "ViewModel - Public - Properties"

        ''' <summary>
        ''' Apply reduces this enum to one Boolean, which is True only for MaximumStationSpacing, so
        ''' the numeric values 1 and 2 are never sent.
        ''' </summary>
        Enum eOutputStationOption
            MaximumStationSpacing = 1
            MinimumNumberOfStations = 2
        End Enum

        ''' <summary>
        ''' This is shared across instances, so a later dialog reopens with whatever was last
        ''' applied. It starts on the minimum-count option.
        ''' </summary>
        Private Shared SavedOutputStationOption As eOutputStationOption = eOutputStationOption.MinimumNumberOfStations
        Private Shared SavedMaximumSpacing As Double
        Private Shared SavedMinimumStations As Integer

        ''' <summary>
        ''' Runs once, before the class is first used, to give the saved values unit-aware defaults.
        ''' The spacing is 0.5 m on a metric database or 2 ft otherwise, each multiplied by the
        ''' factor that converts that unit into database length units. The minimum is 9 stations.
        ''' </summary>
        Shared Sub New()
            If xApplication.ObjectModel.DatabaseUnitsAreMetric() Then
                AssignCableOutputStationsViewModel.SavedMaximumSpacing = 0.5 * cDisplayUnit.LengthFactorUnitToDB(eLength.m)
            Else
                AssignCableOutputStationsViewModel.SavedMaximumSpacing = 2.0 * cDisplayUnit.LengthFactorUnitToDB(eLength.ft)
            End If
            AssignCableOutputStationsViewModel.SavedMinimumStations = 9
        End Sub


        Private _OutputStationOption As eOutputStationOption
        ''' <summary>
        ''' The setter also raises notices for the two Selected flags, because those are computed
        ''' from this field and would otherwise show a stale state.
        ''' </summary>
        Public Property OutputStationOption() As eOutputStationOption
            Get
                Return _OutputStationOption
            End Get
            Set(value As eOutputStationOption)
                _OutputStationOption = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, eOutputStationOption)(Function(obj) obj.OutputStationOption))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, Boolean)(Function(obj) obj.MaximumStationSpacingSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, Boolean)(Function(obj) obj.MinimumNumberOfStationsSelected))
            End Set
        End Property

        Private _MaximumSpacing As cValueDouble
        Public Property MaximumSpacing() As cValueDouble
            Get
                Return _MaximumSpacing
            End Get
            Set(value As cValueDouble)
                _MaximumSpacing = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, cValueDouble)(Function(obj) obj.MaximumSpacing))
            End Set
        End Property

        Private _MinimumStations As cValueInteger
        Public Property MinimumStations() As cValueInteger
            Get
                Return _MinimumStations
            End Get
            Set(value As cValueInteger)
                _MinimumStations = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, cValueInteger)(Function(obj) obj.MinimumStations))
            End Set
        End Property

        ''' <summary>
        ''' CanExecute is evaluated from shared state on each query. It is true only while the model
        ''' is unlocked and at least one cable object is selected.
        ''' </summary>
        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' A new command is built on every read, so its availability always reflects the shared
        ''' checks at the moment it is queried.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' This flag and the next one are Boolean views of the single option field, so each choice
        ''' can bind separately. They change only through OutputStationOption or the reset.
        ''' </summary>
        Public ReadOnly Property MaximumStationSpacingSelected As Boolean
            Get
                Return _OutputStationOption = eOutputStationOption.MaximumStationSpacing
            End Get
        End Property

        Public ReadOnly Property MinimumNumberOfStationsSelected As Boolean
            Get
                Return _OutputStationOption = eOutputStationOption.MinimumNumberOfStations
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCableOutputStations"
            End Get
        End Property

        Public ReadOnly Property txtAssignCableOutputStations As String
            Get
                Return GetTranslation("Assign Cable Output Stations")
            End Get
        End Property

        Public ReadOnly Property txtOutputStationSpecificationOptions As String
            Get
                Return GetTranslation("Output Station Specification Options")
            End Get
        End Property

        Public ReadOnly Property txtMaximumStationSpacing As String
            Get
                Return GetTranslation("Maximum Station Spacing")
            End Get
        End Property

        Public ReadOnly Property txtMinimumNumberofStations As String
            Get
                Return GetTranslation("Minimum Number of Stations")
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Assign_Cable_Output_Stations
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Assign_Cable_Output_Stations
            End Get
        End Property

#End Region

#Region "ViewModel - Public - Methods"

        ''' <summary>
        ''' Raises the notices for the two numeric values again after a unit change, so bindings
        ''' read them again. The option enum has no units and is left alone.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(MaximumSpacing)
            OnPropertyChanged(MinimumStations)
        End Sub

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

#End Region

#Region "ViewModel - Private - Methods"

        ''' <summary>
        ''' Restores the same defaults as the shared constructor, but only in the instance fields:
        ''' the shared saved values stay as they are until the next Apply. Writing the backing
        ''' fields directly skips the property setters, so each affected name, including both
        ''' derived flags, is notified by hand.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _OutputStationOption = eOutputStationOption.MinimumNumberOfStations
            If xApplication.ObjectModel.DatabaseUnitsAreMetric() Then
                _MaximumSpacing.Value = 0.5 * cDisplayUnit.LengthFactorUnitToDB(eLength.m)
            Else
                _MaximumSpacing.Value = 2.0 * cDisplayUnit.LengthFactorUnitToDB(eLength.ft)
            End If
            _MinimumStations.Value = 9
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, eOutputStationOption)(Function(obj) obj.OutputStationOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, cValueDouble)(Function(obj) obj.MaximumSpacing))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, cValueInteger)(Function(obj) obj.MinimumStations))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, Boolean)(Function(obj) obj.MaximumStationSpacingSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, Boolean)(Function(obj) obj.MinimumNumberOfStationsSelected))
        End Sub

        ''' <summary>
        ''' This is the only place the shared state is written. Apply calls it before the callback,
        ''' so the values sent are also the values the next dialog instance opens with.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedOutputStationOption = _OutputStationOption
            SavedMaximumSpacing = _MaximumSpacing.Value
            SavedMinimumStations = _MinimumStations.Value
        End Sub

        ''' <summary>
        ''' Announcing ApplyCommand makes the binding fetch a freshly built command, whose
        ''' CanExecute reads the lock and selection state again.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableOutputStationsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' With no view there is nothing to validate, so the values go straight through. A failed
        ''' ValidateView skips both the save and the callback, which leaves the shared state
        ''' unchanged.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) Then
                SaveSharedData()
                CallBackDefinitions.AssignCableOutputStations(SavedOutputStationOption = eOutputStationOption.MaximumStationSpacing,
                                                              SavedMaximumSpacing, SavedMinimumStations)
            End If
        End Sub

        ''' <summary>
        ''' Returns False for a missing box or an unrecognized name, so the caller knows the
        ''' property was not handled here. Each handled name is paired with a field of
        ''' S_LINEOBJECTS: MaxSegSize for the spacing and MinSections for the count. That type and
        ''' field name go to the helper together with the last saved value and the backing field.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If
            Dim structureType As Type = GetType(SAP2000Form.S_LINEOBJECTS)
            Dim structurefieldName As String
            Select Case propertyName
                Case "MaximumSpacing"
                    structurefieldName = cReflectionHelper.GetPropertyName(Of SAP2000Form.S_LINEOBJECTS, Double)(Function(obj) obj.MaxSegSize)
                    SetTextBoxDouble(oneTextBox, propertyName, structureType, structurefieldName, SavedMaximumSpacing, _MaximumSpacing)
                    Return True
                Case "MinimumStations"
                    structurefieldName = cReflectionHelper.GetPropertyName(Of SAP2000Form.S_LINEOBJECTS, Integer)(Function(obj) obj.MinSections)
                    SetTextBoxInteger(oneTextBox, propertyName, structureType, structurefieldName, SavedMinimumStations, _MinimumStations)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

#End Region

    End Class
End Namespace
