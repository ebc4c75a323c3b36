' Backs the dialog that merges the selected point objects within a tolerance. The user enters a
' positive length, and Apply validates the view, stores the value in a shared field and passes it
' to the EditPointMerge callback. The shared field lasts for the whole run: the shared constructor
' seeds it once with a default that depends on the database units, and SetTextBoxDouble receives
' it when the tolerance box is bound. Each new dialog therefore shows the last applied value. The
' Apply command is enabled only while the model is unlocked and at least one point object is
' selected.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cDisplayUnit
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class EditPointMergeViewModel
        Inherits ViewModelBaseEdit

#Region "class property values"
        ''' <summary>
        ''' Backing value for the tolerance box; UnitsWereChanged and ResetFormToDefaultValues write
        ''' through its Value, and SetTextBox pairs it with SavedMergeTolerance.
        ''' </summary>
        Private _MergeTolerance As cValueDouble
#End Region

#Region "shared properties - remember values form to form"
        'remember values from form to form

#Region "Merge Tolerance"
        ''' <summary>
        ''' Remembered tolerance, expressed through LengthFactorUnitToDB; after the shared
        ''' constructor it changes only in SaveSharedData.
        ''' </summary>
        Private Shared SavedMergeTolerance As Double

        ''' <summary>
        ''' Runs once, before the type is first used, so the default reflects whether database units
        ''' were metric at that moment: 2.5 millimeters when metric, otherwise 1 inch, each scaled
        ''' by LengthFactorUnitToDB. ResetFormToDefaultValues repeats the same choice, so the two
        ''' must be kept in step.
        ''' </summary>
        Shared Sub New()
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                SavedMergeTolerance = 2.5 * LengthFactorUnitToDB(cUnits.eLength.millimeter)
            Else
                SavedMergeTolerance = 1.0 * LengthFactorUnitToDB(cUnits.eLength.inch)
            End If
        End Sub
#End Region


#End Region

#Region "constructors"
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub
        ''' <summary>
        ''' Unlike the align dialog, nothing is restored here; the remembered tolerance reaches the
        ''' form only through SetTextBox.
        ''' </summary>
        Private Sub DoNewActions()
            'always create a view - important to tie view to the view model
            MyBase.CreateView(ViewEnum.EditPointMerge, Nothing)
        End Sub
#End Region

#Region "class properties - Functionality"
        ''' <summary>
        ''' Typed as DELTA_LENGTH rather than LENGTH, and a third rule rejects zero and negative
        ''' entries, so such input fails ValidateView and Apply then does nothing.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.DELTA_LENGTH)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
        Public Property MergeTolerance() As cValueDouble
            Get
                Return _MergeTolerance
            End Get
            Set(ByVal value As cValueDouble)
                _MergeTolerance = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointMergeViewModel) obj.MergeTolerance))
            End Set
        End Property


        ''' <summary>
        ''' Built fresh on each read; UpdateApply raises a change for this property so bindings pick
        ''' up a new instance.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub() Apply(False))
            End Get
        End Property

        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

#End Region

#Region "Text Variables"
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "MergeSelectedPoints"
            End Get
        End Property


        Public ReadOnly Property txtMergeSelectedPoints() As String
            Get
                Return GetTranslation("Merge Selected Points")
            End Get
        End Property

        Public ReadOnly Property txtParameters() As String
            Get
                Return GetTranslation("Parameters")
            End Get
        End Property

        Public ReadOnly Property txtMergeTolerance() As String
            Get
                Return GetTranslation("Merge Tolerance")
            End Get
        End Property

#End Region

#Region "Help Properties"
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.hlpEditPointMerge
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.objModEditPointMerge
            End Get
        End Property
#End Region

#Region "base overrides"

        ''' <summary>
        ''' Any further length property would need the same notification and self-assignment pair
        ''' added here.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            MyBase.OnPropertyChanged(Me.MergeTolerance)

            'remember to convert value to correct unit since the unit changed - otherwise the "Saved" values are incorrect
            MergeTolerance.Value = MergeTolerance.Value


        End Sub


        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedPointObjects
        End Function

        ''' <summary>
        ''' Recomputes the default from the current database units instead of reading the shared
        ''' field, so a reset shows the default even after other values were applied;
        ''' SavedMergeTolerance itself stays unchanged until the next Apply.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            'set class variables to original default values

            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                _MergeTolerance.Value = 2.5 * LengthFactorUnitToDB(cUnits.eLength.millimeter)
            Else
                _MergeTolerance.Value = 1.0 * LengthFactorUnitToDB(cUnits.eLength.inch)
            End If

            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointMergeViewModel) obj.MergeTolerance))

        End Sub

        ''' <summary>
        ''' Reached only from Apply after validation succeeds or when no view is attached.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedMergeTolerance = _MergeTolerance.Value
        End Sub

        Protected Overrides Sub UpdateApply()
            Me.ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointMergeViewModel) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' A failed validation skips both the save and the callback, leaving the remembered
        ''' tolerance at its last applied value.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            'Validate user data
            If _View Is Nothing OrElse Me.ValidateView(_View) = True Then
                'do pre-processing on data and save values as class variables
                SaveSharedData()

                'call SAP2000 with parameters
                CallBackDefinitions.EditPointMerge.Invoke(SavedMergeTolerance)

            End If 'validate
        End Sub


        ''' <summary>
        ''' Returns True only for "MergeTolerance"; other names and a missing text box return False.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox,
                                             ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If

            Dim MY_TYPE As Type = GetType(EditPointMergeViewModel)

            'get corresponding properties for faster processing in SetTextBoxDouble()
            Select Case propertyName

                Case "MergeTolerance"
                    Dim PROP_SAVE_MERGE_TOLERANCE As String = _
                          cReflectionHelper.GetPropertyName(Function(obj As EditPointMergeViewModel) obj.MergeTolerance)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, MY_TYPE, PROP_SAVE_MERGE_TOLERANCE, SavedMergeTolerance, _MergeTolerance)
                    Return True

                Case Else
                    Return False
            End Select
        End Function


#End Region

#Region "inner classes"
        'derived DelegateCommand class - overrides CanExecute so that a command keeps track of whether or not it should be enabled
        Public Class ApplyCommandDelegate
            Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            ''' <summary>
            ''' Same rule as the align dialog: an unlocked model and at least one selected point
            ''' object.
            ''' </summary>
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' Counterpart of the align dialog's attribute class, reporting this view model as the
        ''' owner type through MyType.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(EditPointMergeViewModel)
                End Get
            End Property

        End Class

#End Region

    End Class
End Namespace
