' Backs a dialog that assigns wave and wind load overwrite values to the selected frame objects.
' Each of nine numeric entries pairs a program-default flag with a value object, and three Yes/No
' choices plus a Replace-or-Delete option complete the form. Shared Saved fields carry entries
' from one opening of the dialog to the next: constructors copy them in, SaveSharedData copies
' them back, and Apply builds an S_WaveOverwrite structure from those saved copies, writing -1 for
' any entry left at its default. FillForm reads the current assignment through a callback and
' reverses that mapping, treating any negative number as default.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports CSIMDIForm


Namespace SAP2000UI
    ''' <summary>
    ''' Overrides the base assign view model's hooks for saving shared data, applying, selection
    ''' changes, unit changes and text box setup, and adds the properties the wave overwrite view
    ''' binds to.
    ''' </summary>
    Public Class AssignLoadsFrameWaveOverwritesViewModel
        Inherits ViewModelBaseAssign

#Region " Class Variables (local) "

        ''' <summary>
        ''' Choice list for the three Yes/No selections. DoNewActions fills it with "Yes" and "No",
        ''' and it is only handed out as copies through YesNoNameList.
        ''' </summary>
        Private _YesNoNameList As New List(Of String)

        ''' <summary>
        ''' Holds the selection as text. Apply turns it into a Boolean by comparing it with "Yes",
        ''' so any text that does not compare equal to "Yes" means False. The two selection fields
        ''' below work the same way.
        ''' </summary>
        Private _SelectedIsLoadedByWaveName As String

        Private _SelectedIsFloodedName As String

        Private _SelectedIsLoadedByWindName As String

        ''' <summary>
        ''' When True the entry is left to the program default: Apply sends -1 in place of the
        ''' entered number. Unless Delete is chosen, the derived IsDefault/IsUserSpecified pair
        ''' follows this flag. The eight other default flags below work the same way.
        ''' </summary>
        Private _IsDefaultLoadDiscretizationLength As Boolean

        Private _IsDefaultMarineGrowthThickness As Boolean

        Private _IsDefaultLocal2Dimension As Boolean

        Private _IsDefaultLocal3Dimension As Boolean

        Private _IsDefaultDragCoefficient As Boolean

        Private _IsDefaultInertiaCoefficient As Boolean

        Private _IsDefaultShapeCoefficient As Boolean

        Private _IsDefaultIceThickness As Boolean

        Private _IsDefaultShieldingFactor As Boolean

        ''' <summary>
        ''' Value object behind a text box. This class reads and writes only its Value, and for the
        ''' length entries the defaults it writes are scaled into database units. The eight value
        ''' fields below are handled alike.
        ''' </summary>
        Private _LoadDiscretizationLength As cValueDouble

        Private _MarineGrowthThickness As cValueDouble

        Private _Local2Dimension As cValueDouble

        Private _Local3Dimension As cValueDouble

        Private _DragCoefficient As cValueDouble

        Private _InertiaCoefficient As cValueDouble

        Private _ShapeCoefficient As cValueDouble

        Private _IceThickness As cValueDouble

        Private _ShieldingFactor As cValueDouble

        ''' <summary>
        ''' Replace or Delete. Choosing Delete makes every derived IsDefault and IsUserSpecified
        ''' property return False.
        ''' </summary>
        Private _ApplyOption As ViewModelBaseAssign.eApplyOption

#End Region

#Region " Class Variables (shared - i.e. persistent between menu selections) "

        ''' <summary>
        ''' These shared fields outlive each dialog instance. A new instance starts from them, and
        ''' SaveSharedData overwrites them with the current entries whenever it runs, including at
        ''' the start of every Apply.
        ''' </summary>
        Private Shared SavedSelectedIsLoadedByWaveName As String = "Yes"

        Private Shared SavedSelectedIsFloodedName As String = "No"

        Private Shared SavedSelectedIsLoadedByWindName As String = "Yes"

        ''' <summary>
        ''' All nine default flags start True, so on a first opening every numeric entry is sent as
        ''' -1 unless the user clears a flag.
        ''' </summary>
        Private Shared SavedIsDefaultLoadDiscretizationLength As Boolean = True

        Private Shared SavedIsDefaultMarineGrowthThickness As Boolean = True

        Private Shared SavedIsDefaultLocal2Dimension As Boolean = True

        Private Shared SavedIsDefaultLocal3Dimension As Boolean = True

        Private Shared SavedIsDefaultDragCoefficient As Boolean = True

        Private Shared SavedIsDefaultInertiaCoefficient As Boolean = True

        Private Shared SavedIsDefaultShapeCoefficient As Boolean = True

        Private Shared SavedIsDefaultIceThickness As Boolean = True

        Private Shared SavedIsDefaultShieldingFactor As Boolean = True

        ''' <summary>
        ''' The nine saved numbers have no initializer. The shared constructor below fills them from
        ''' the database unit system.
        ''' </summary>
        Private Shared SavedLoadDiscretizationLength As Double

        Private Shared SavedMarineGrowthThickness As Double

        Private Shared SavedLocal2Dimension As Double

        Private Shared SavedLocal3Dimension As Double

        Private Shared SavedDragCoefficient As Double

        Private Shared SavedInertiaCoefficient As Double

        Private Shared SavedShapeCoefficient As Double

        Private Shared SavedIceThickness As Double

        Private Shared SavedShieldingFactor As Double

        ''' <summary>
        ''' The shared constructor sets this to Replace, so a first opening does not start in Delete
        ''' mode.
        ''' </summary>
        Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption

        ''' <summary>
        ''' Runs once, before the class is first used, so the metric test reads the database unit
        ''' setting at that moment. ResetFormToDefaultValues repeats the same test on every call, so
        ''' a reset can differ from these saved defaults if the unit system has changed since.
        ''' </summary>
        Shared Sub New()
            ' Metric databases get 1.2 m, 5 cm, 30 cm, 30 cm and 5 cm; other databases get 4 ft, 2
            ' in, 12 in, 12 in and 2 in. Each number is multiplied by that unit's factor into
            ' database units. For example, with a centimeter factor of 0.01, 5.0 * 0.01 stores
            ' 0.05.
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                SavedLoadDiscretizationLength = 1.2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.meters)

                SavedMarineGrowthThickness = 5.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters))

                SavedLocal2Dimension = 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

                SavedLocal3Dimension = 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

                SavedIceThickness = 5.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

            Else
                ' Imperial branch: with a database in inches and a foot factor of 12, this stores
                ' 4.0 * 12 = 48.
                SavedLoadDiscretizationLength = 4.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.feet))

                SavedMarineGrowthThickness = 2.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                SavedLocal2Dimension = 12.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                SavedLocal3Dimension = 12.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                SavedIceThickness = 2.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

            End If

            ' The four coefficients carry no length unit, so they are set outside the branch and
            ' are the same for both unit systems: drag 1.0, inertia 1.5, shape 1.5 and shielding
            ' 1.0.
            SavedDragCoefficient = 1.0#

            SavedInertiaCoefficient = 1.5

            SavedShapeCoefficient = 1.5

            SavedShieldingFactor = 1.0#

            SavedApplyOption = eApplyOption.Replace

        End Sub

#End Region

#Region " Class Constructors "

        ''' <summary>
        ''' Both constructors run the base constructor first and then DoNewActions, which creates
        ''' the view as its last step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Passes the view action to the base class and is otherwise the same as the parameterless
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

#End Region


        ''' <summary>
        ''' Copies the shared selections, default flags and apply option into this instance. The
        ''' saved numbers are not copied here. Instead, SetTextBox passes each saved number together
        ''' with its value field to SetTextBoxDouble.
        ''' </summary>
        Private Sub DoNewActions()

            _SelectedIsLoadedByWaveName = SavedSelectedIsLoadedByWaveName

            _SelectedIsFloodedName = SavedSelectedIsFloodedName

            _SelectedIsLoadedByWindName = SavedSelectedIsLoadedByWindName

            _IsDefaultLoadDiscretizationLength = SavedIsDefaultLoadDiscretizationLength

            _IsDefaultMarineGrowthThickness = SavedIsDefaultMarineGrowthThickness

            _IsDefaultLocal2Dimension = SavedIsDefaultLocal2Dimension

            _IsDefaultLocal3Dimension = SavedIsDefaultLocal3Dimension

            _IsDefaultDragCoefficient = SavedIsDefaultDragCoefficient

            _IsDefaultInertiaCoefficient = SavedIsDefaultInertiaCoefficient

            _IsDefaultShapeCoefficient = SavedIsDefaultShapeCoefficient

            _IsDefaultIceThickness = SavedIsDefaultIceThickness

            _IsDefaultShieldingFactor = SavedIsDefaultShieldingFactor

            _ApplyOption = SavedApplyOption

            ' Each instance builds its own new list and DoNewActions runs once per constructor, so
            ' the list holds exactly these two entries in this order.
            _YesNoNameList.Add("Yes")

            _YesNoNameList.Add("No")

            ' Called after every field above is set, so the view is created against the state
            ' copied from the shared fields.
            CreateView(ViewEnum.AssignLoadsFrameWaveOverwrites, Nothing)

        End Sub

#Region " Public Properties "

        ''' <summary>
        ''' Setting a default flag raises three notifications: one for the flag itself and one for
        ''' each of the two derived properties that read it. Without the last two, the view would
        ''' keep showing the old default or user-specified state. The eight flag properties below
        ''' follow the same pattern.
        ''' </summary>
        Public Property IsDefaultLoadDiscretizationLength As Boolean

            Get
                Return _IsDefaultLoadDiscretizationLength
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultLoadDiscretizationLength = value

                ' Property names come from lambdas through cReflectionHelper rather than string
                ' literals, so renaming a property keeps each notification in step with it.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLoadDiscretizationLength))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultMarineGrowthThickness As Boolean

            Get
                Return _IsDefaultMarineGrowthThickness
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultMarineGrowthThickness = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultMarineGrowthThickness))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultLocal2Dimension As Boolean

            Get
                Return _IsDefaultLocal2Dimension
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultLocal2Dimension = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLocal2Dimension))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultLocal3Dimension As Boolean

            Get
                Return _IsDefaultLocal3Dimension
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultLocal3Dimension = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLocal3Dimension))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultDragCoefficient As Boolean

            Get
                Return _IsDefaultDragCoefficient
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultDragCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultDragCoefficient))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultInertiaCoefficient As Boolean

            Get
                Return _IsDefaultInertiaCoefficient
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultInertiaCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultInertiaCoefficient))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultShapeCoefficient As Boolean

            Get
                Return _IsDefaultShapeCoefficient
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultShapeCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultShapeCoefficient))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultIceThickness As Boolean

            Get
                Return _IsDefaultIceThickness
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultIceThickness = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultIceThickness))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsUserSpecified))

            End Set

        End Property

        Public Property IsDefaultShieldingFactor As Boolean

            Get
                Return _IsDefaultShieldingFactor
            End Get

            Set(ByVal value As Boolean)

                _IsDefaultShieldingFactor = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultShieldingFactor))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsUserSpecified))

            End Set

        End Property

        ''' <summary>
        ''' Each value property replaces the whole value object and raises one notification. The
        ''' matching default flag is separate and is not changed here. The eight value properties
        ''' below work alike.
        ''' </summary>
        Public Property LoadDiscretizationLength As cValueDouble

            Get
                Return _LoadDiscretizationLength
            End Get

            Set(ByVal value As cValueDouble)

                _LoadDiscretizationLength = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.LoadDiscretizationLength))

            End Set

        End Property

        Public Property MarineGrowthThickness As cValueDouble

            Get
                Return _MarineGrowthThickness
            End Get

            Set(ByVal value As cValueDouble)

                _MarineGrowthThickness = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.MarineGrowthThickness))

            End Set

        End Property

        Public Property Local2Dimension As cValueDouble

            Get
                Return _Local2Dimension
            End Get

            Set(ByVal value As cValueDouble)

                _Local2Dimension = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.Local2Dimension))

            End Set

        End Property

        Public Property Local3Dimension As cValueDouble

            Get
                Return _Local3Dimension
            End Get

            Set(ByVal value As cValueDouble)

                _Local3Dimension = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.Local3Dimension))

            End Set

        End Property

        Public Property DragCoefficient As cValueDouble

            Get
                Return _DragCoefficient
            End Get

            Set(ByVal value As cValueDouble)

                _DragCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.DragCoefficient))

            End Set

        End Property

        Public Property InertiaCoefficient As cValueDouble

            Get
                Return _InertiaCoefficient
            End Get

            Set(ByVal value As cValueDouble)

                _InertiaCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.InertiaCoefficient))

            End Set

        End Property

        Public Property ShapeCoefficient As cValueDouble

            Get
                Return _ShapeCoefficient
            End Get

            Set(ByVal value As cValueDouble)

                _ShapeCoefficient = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.ShapeCoefficient))

            End Set

        End Property

        Public Property IceThickness As cValueDouble

            Get
                Return _IceThickness
            End Get

            Set(ByVal value As cValueDouble)

                _IceThickness = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.IceThickness))

            End Set

        End Property

        Public Property ShieldingFactor As cValueDouble

            Get
                Return _ShieldingFactor
            End Get

            Set(ByVal value As cValueDouble)

                _ShieldingFactor = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.ShieldingFactor))

            End Set

        End Property

        ''' <summary>
        ''' Builds a new list on every read, so a caller that changes the returned list does not
        ''' change the stored choices.
        ''' </summary>
        Public ReadOnly Property YesNoNameList As List(Of String)

            Get

                Dim LocalList As New List(Of String)

                For i As Integer = 0 To _YesNoNameList.Count - 1
                    LocalList.Add(_YesNoNameList(i))
                Next i

                Return LocalList

            End Get

        End Property

        ''' <summary>
        ''' The three Yes/No setters store the text without raising a notification. When FillForm or
        ''' a reset writes these fields directly, DoOnPropertyChangedForFormReset announces their
        ''' names.
        ''' </summary>
        Public Property SelectedIsLoadedByWaveName As String

            Get
                Return _SelectedIsLoadedByWaveName
            End Get

            Set(ByVal value As String)

                _SelectedIsLoadedByWaveName = value

            End Set

        End Property

        Public Property SelectedIsFloodedName As String

            Get
                Return _SelectedIsFloodedName
            End Get

            Set(ByVal value As String)

                _SelectedIsFloodedName = value

            End Set

        End Property

        Public Property SelectedIsLoadedByWindName As String

            Get
                Return _SelectedIsLoadedByWindName
            End Get

            Set(ByVal value As String)

                _SelectedIsLoadedByWindName = value

            End Set

        End Property

        ''' <summary>
        ''' Changing the option can flip every derived IsDefault and IsUserSpecified property,
        ''' because each returns False under Delete. The setter therefore notifies all eighteen of
        ''' them, plus the two delete flags.
        ''' </summary>
        Public Property ApplyOption As eApplyOption

            Get
                Return _ApplyOption
            End Get

            Set(ByVal value As eApplyOption)

                _ApplyOption = value

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, eApplyOption)(Function(obj) obj.ApplyOption))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsUserSpecified))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsDefault))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsUserSpecified))

            End Set

        End Property

        ''' <summary>
        ''' Each read builds a new delegate around FillForm. Its CanExecute queries the current
        ''' assignment through the callback, so it must be evaluated again when the selection
        ''' changes.
        ''' </summary>
        Public ReadOnly Property FillFormCommand As FillFormCommandDelegate

            Get
                Return New FillFormCommandDelegate(AddressOf FillForm)
            End Get

        End Property

        ''' <summary>
        ''' Wraps Apply with its default argument. AssignCommandDelegate enables it only while the
        ''' model is unlocked and at least one frame object is selected.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate

            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get

        End Property

        ''' <summary>
        ''' Runs the reset with notifications, because the optional skip flag is left at False.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand

            Get
                Return New DelegateCommand(Sub() ResetFormToDefaultValues())
            End Get

        End Property

        ''' <summary>
        ''' DeleteOptionSelected and DeleteOptionNotSelected are always opposite. Both are announced
        ''' whenever the option changes or the form is reset.
        ''' </summary>
        Public ReadOnly Property DeleteOptionSelected As Boolean

            Get
                Return _ApplyOption = eApplyOption.Delete
            End Get

        End Property

        Public ReadOnly Property DeleteOptionNotSelected As Boolean

            Get
                Return Not DeleteOptionSelected
            End Get

        End Property

        ''' <summary>
        ''' Returns False under Delete and the flag otherwise. Outside Delete, exactly one of this
        ''' property and its IsUserSpecified partner is True; under Delete both are False. For
        ''' example, Replace with the flag True gives True here and False for the partner. The eight
        ''' other pairs below follow the same table.
        ''' </summary>
        Public ReadOnly Property LoadDiscretizationLengthIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultLoadDiscretizationLength

                End If

            End Get

        End Property

        ''' <summary>
        ''' Partner of the property above: returns the negated flag outside Delete and False under
        ''' Delete.
        ''' </summary>
        Public ReadOnly Property LoadDiscretizationLengthIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultLoadDiscretizationLength

                End If

            End Get

        End Property

        Public ReadOnly Property MarineGrowthThicknessIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultMarineGrowthThickness

                End If

            End Get

        End Property

        Public ReadOnly Property MarineGrowthThicknessIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultMarineGrowthThickness

                End If

            End Get

        End Property

        Public ReadOnly Property Local2DimensionIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultLocal2Dimension

                End If

            End Get

        End Property

        Public ReadOnly Property Local2DimensionIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultLocal2Dimension

                End If

            End Get

        End Property

        Public ReadOnly Property Local3DimensionIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultLocal3Dimension

                End If

            End Get

        End Property

        Public ReadOnly Property Local3DimensionIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultLocal3Dimension

                End If

            End Get

        End Property

        Public ReadOnly Property DragCoefficientIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultDragCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property DragCoefficientIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultDragCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property InertiaCoefficientIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultInertiaCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property InertiaCoefficientIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultInertiaCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property ShapeCoefficientIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultShapeCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property ShapeCoefficientIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultShapeCoefficient

                End If

            End Get

        End Property

        Public ReadOnly Property IceThicknessIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultIceThickness

                End If

            End Get

        End Property

        Public ReadOnly Property IceThicknessIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultIceThickness

                End If

            End Get

        End Property

        Public ReadOnly Property ShieldingFactorIsDefault As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return _IsDefaultShieldingFactor

                End If

            End Get

        End Property

        Public ReadOnly Property ShieldingFactorIsUserSpecified As Boolean

            Get

                If _ApplyOption = eApplyOption.Delete Then

                    Return False

                Else

                    Return Not _IsDefaultShieldingFactor

                End If

            End Get

        End Property

        ''' <summary>
        ''' Overrides the base key. The txt properties below each pass a fixed English label to
        ''' GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignFrameAutoWaveLoadOverwrites"
            End Get
        End Property


        ''' <summary>
        ''' Every txt property returns GetTranslation of its fixed English label, so the view shows
        ''' translated captions without holding any text of its own.
        ''' </summary>
        Public ReadOnly Property txtAssignFrameAutoWaveLoadOverwrites As String
            Get
                Return GetTranslation("Assign Frame Auto Wave Load Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtWaveOverwrites As String
            Get
                Return GetTranslation("Wave Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtProgramDefault As String
            Get
                Return GetTranslation("Program Default")
            End Get
        End Property
        Public ReadOnly Property txtElementisLoadedbyWave As String
            Get
                Return GetTranslation("Element is Loaded by Wave")
            End Get
        End Property
        Public ReadOnly Property txtMaxLoadDiscretizationLength As String
            Get
                Return GetTranslation("Max. Load Discretization Length")
            End Get
        End Property
        Public ReadOnly Property txtMarineGrowthThickness As String
            Get
                Return GetTranslation("Marine Growth Thickness")
            End Get
        End Property
        Public ReadOnly Property txtDimensionforLocal2Force As String
            Get
                Return GetTranslation("Dimension for Local 2 Force")
            End Get
        End Property
        Public ReadOnly Property txtDimensionforLocal3Force As String
            Get
                Return GetTranslation("Dimension for Local 3 Force")
            End Get
        End Property
        Public ReadOnly Property txtDragCoefficient As String
            Get
                Return GetTranslation("Drag Coefficient")
            End Get
        End Property
        Public ReadOnly Property txtInertiaCoefficient As String
            Get
                Return GetTranslation("Inertia Coefficient")
            End Get
        End Property
        Public ReadOnly Property txtElementisFlooded As String
            Get
                Return GetTranslation("Element is Flooded")
            End Get
        End Property
        Public ReadOnly Property txtWaveWindOverwrites As String
            Get
                Return GetTranslation("Wave Wind Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtElementisLoadedbyWind As String
            Get
                Return GetTranslation("Element is Loaded by Wind")
            End Get
        End Property
        Public ReadOnly Property txtIceThickness As String
            Get
                Return GetTranslation("Ice Thickness")
            End Get
        End Property
        Public ReadOnly Property txtShapeCoefficient As String
            Get
                Return GetTranslation("Shape Coefficient")
            End Get
        End Property
        Public ReadOnly Property txtShieldingFactor As String
            Get
                Return GetTranslation("Shielding Factor")
            End Get
        End Property
        Public ReadOnly Property txtReplaceExistingOverwrites As String
            Get
                Return GetTranslation("Replace Existing Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtDeleteExistingOverwrites As String
            Get
                Return GetTranslation("Delete Existing Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtFillFormwithAutoWaveOverwritesfromSelectedFrameObject As String
            Get
                Return GetTranslation("Fill Form with Auto Wave Overwrites from Selected Frame Object")
            End Get
        End Property

#End Region

#Region " Overrides "

        ''' <summary>
        ''' Both help-topic overrides return the DefineSectionsFrameSectionWaveOverwrites entry of
        ''' their enum.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.DefineSectionsFrameSectionWaveOverwrites
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.DefineSectionsFrameSectionWaveOverwrites
            End Get
        End Property

        ''' <summary>
        ''' After a units change, passes each of the nine value objects to OnPropertyChanged, so
        ''' every numeric entry is announced again.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()

            OnPropertyChanged(LoadDiscretizationLength)

            OnPropertyChanged(MarineGrowthThickness)

            OnPropertyChanged(Local2Dimension)

            OnPropertyChanged(Local3Dimension)

            OnPropertyChanged(DragCoefficient)

            OnPropertyChanged(InertiaCoefficient)

            OnPropertyChanged(ShapeCoefficient)

            OnPropertyChanged(IceThickness)

            OnPropertyChanged(ShieldingFactor)

        End Sub

        ''' <summary>
        ''' Tells the base class to count selected frame objects for this dialog.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer

            Return SAPData.NumberSelectedFrameObjects

        End Function

        ''' <summary>
        ''' The base handling runs first. Then the Fill Form command is asked to re-evaluate, and
        ''' its property is announced so a fresh delegate is read. Finally the disabled-reason text
        ''' is announced, since it depends on the button's enabled state.
        ''' </summary>
        Protected Overrides Sub SelectionWasChanged()

            MyBase.SelectionWasChanged()

            FillFormCommand.RaiseCanExecuteChanged()

            OnPropertyChanged("FillFormCommand")

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, String)(Function(obj) obj.ReasonFillFormButtonIsDisabled))

        End Sub

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' Sets every default flag to True, recomputes the unit-dependent defaults from the current
        ''' database unit setting, restores the coefficient defaults and selects Replace. The Yes/No
        ''' selections are left unchanged. Pass True to skip notifications when the caller raises
        ''' them itself, as FillForm does after overlaying the fetched values.
        ''' </summary>
        Protected Sub ResetFormToDefaultValues(Optional ByVal skipOnPropertyChanged As Boolean = False)

            ' The flags are written through the fields rather than the properties, so nothing is
            ' announced until the single pass at the end.
            _IsDefaultLoadDiscretizationLength = True

            _IsDefaultMarineGrowthThickness = True

            _IsDefaultLocal2Dimension = True

            _IsDefaultLocal3Dimension = True

            _IsDefaultDragCoefficient = True

            _IsDefaultInertiaCoefficient = True

            _IsDefaultShapeCoefficient = True

            _IsDefaultIceThickness = True

            _IsDefaultShieldingFactor = True

            ' Uses the same numbers as the shared constructor, but writes them into this
            ' instance's value objects. The saved copies stay untouched until SaveSharedData runs.
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                _LoadDiscretizationLength.Value = 1.2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.meters)

                _MarineGrowthThickness.Value = 5.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters))

                _Local2Dimension.Value = 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

                _Local3Dimension.Value = 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

                _IceThickness.Value = 5.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.centimeters)

            Else

                ' Imperial branch: for example, with a database in inches and an inch factor of 1,
                ' the marine growth thickness becomes 2.0.
                _LoadDiscretizationLength.Value = 4.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.feet))

                _MarineGrowthThickness.Value = 2.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                _Local2Dimension.Value = 12.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                _Local3Dimension.Value = 12.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

                _IceThickness.Value = 2.0# * (cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inches))

            End If

            ' These coefficient defaults must match the ones in the shared constructor, or a reset
            ' would show different numbers from a first opening.
            _DragCoefficient.Value = 1.0#

            _InertiaCoefficient.Value = 1.5

            _ShapeCoefficient.Value = 1.5

            _ShieldingFactor.Value = 1.0#

            ' A reset always leaves Delete mode, so the value inputs become usable again.
            _ApplyOption = eApplyOption.Replace

            ' Without this call the view would keep showing the previous entries, because the
            ' fields above were written directly and bypassed the property setters.
            If Not skipOnPropertyChanged Then DoOnPropertyChangedForFormReset()

        End Sub

        ''' <summary>
        ''' Announces every bound property after fields were written directly: the nine flag
        ''' triples, the nine value objects, the three Yes/No selections, the apply option and both
        ''' delete flags. Any new bound property that a reset or fill writes directly must be added
        ''' here.
        ''' </summary>
        Private Sub DoOnPropertyChangedForFormReset()

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLoadDiscretizationLength))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.LoadDiscretizationLengthIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultMarineGrowthThickness))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.MarineGrowthThicknessIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLocal2Dimension))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local2DimensionIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultLocal3Dimension))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.Local3DimensionIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultDragCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DragCoefficientIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultInertiaCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.InertiaCoefficientIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultShapeCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShapeCoefficientIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultIceThickness))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IceThicknessIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.IsDefaultShieldingFactor))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsDefault))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.ShieldingFactorIsUserSpecified))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.LoadDiscretizationLength))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.MarineGrowthThickness))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.Local2Dimension))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.Local3Dimension))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.DragCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.InertiaCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.ShapeCoefficient))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.IceThickness))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, cValueDouble)(Function(obj) obj.ShieldingFactor))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, String)(Function(obj) obj.SelectedIsLoadedByWaveName))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, String)(Function(obj) obj.SelectedIsFloodedName))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, String)(Function(obj) obj.SelectedIsLoadedByWindName))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, eApplyOption)(Function(obj) obj.ApplyOption))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))

        End Sub

        ''' <summary>
        ''' Copies instance state into the shared fields, taking only Value from each value object.
        ''' Apply calls this first and then reads only the shared copies, so an entry left out here
        ''' would not reach the assignment.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()

            SavedSelectedIsLoadedByWaveName = _SelectedIsLoadedByWaveName

            SavedSelectedIsFloodedName = _SelectedIsFloodedName

            SavedSelectedIsLoadedByWindName = _SelectedIsLoadedByWindName

            SavedIsDefaultLoadDiscretizationLength = _IsDefaultLoadDiscretizationLength

            SavedIsDefaultMarineGrowthThickness = _IsDefaultMarineGrowthThickness

            SavedIsDefaultLocal2Dimension = _IsDefaultLocal2Dimension

            SavedIsDefaultLocal3Dimension = _IsDefaultLocal3Dimension

            SavedIsDefaultDragCoefficient = _IsDefaultDragCoefficient

            SavedIsDefaultInertiaCoefficient = _IsDefaultInertiaCoefficient

            SavedIsDefaultShapeCoefficient = _IsDefaultShapeCoefficient

            SavedIsDefaultIceThickness = _IsDefaultIceThickness

            SavedIsDefaultShieldingFactor = _IsDefaultShieldingFactor

            ' Reads Value from each value object, so these objects must be assigned before this
            ' runs.
            SavedLoadDiscretizationLength = _LoadDiscretizationLength.Value

            SavedMarineGrowthThickness = _MarineGrowthThickness.Value

            SavedLocal2Dimension = _Local2Dimension.Value

            SavedLocal3Dimension = _Local3Dimension.Value

            SavedDragCoefficient = _DragCoefficient.Value

            SavedInertiaCoefficient = _InertiaCoefficient.Value

            SavedShapeCoefficient = _ShapeCoefficient.Value

            SavedIceThickness = _IceThickness.Value

            SavedShieldingFactor = _ShieldingFactor.Value

            SavedApplyOption = _ApplyOption

        End Sub

        ''' <summary>
        ''' Asks the apply command to re-evaluate CanExecute and announces ApplyCommand, so the view
        ''' picks up a new delegate.
        ''' </summary>
        Protected Overrides Sub UpdateApply()

            ApplyCommand.RaiseCanExecuteChanged()

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameWaveOverwritesViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))

        End Sub

        ''' <summary>
        ''' Runs only when there is no view or the view validates. It saves first, then builds the
        ''' structure from the Saved fields, and passes the structure with the saved apply option to
        ''' the assignment callback.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

            ' With no view there is nothing to validate, so the apply goes ahead.
            If _View Is Nothing OrElse ValidateView(_View) Then

                ' Must run before the structure is built, because every field below is read from
                ' the shared copies rather than from the instance.
                SaveSharedData()

                Dim aWaveOverwriteStruct As New SAP2000Form.S_WaveOverwrite

                ' Uses CompareMethod.Text, and only a result of 0 counts as Yes; any other text
                ' sets False. FillForm writes back the same "Yes" and "No" strings.
                If modGlobal.StrCompX(SavedSelectedIsLoadedByWaveName, "Yes", CompareMethod.Text) = 0 Then
                    aWaveOverwriteStruct.ElemLoadedByWave = True
                Else
                    aWaveOverwriteStruct.ElemLoadedByWave = False
                End If

                If modGlobal.StrCompX(SavedSelectedIsFloodedName, "Yes", CompareMethod.Text) = 0 Then
                    aWaveOverwriteStruct.ElemIsFlooded = True
                Else
                    aWaveOverwriteStruct.ElemIsFlooded = False
                End If

                If modGlobal.StrCompX(SavedSelectedIsLoadedByWindName, "Yes", CompareMethod.Text) = 0 Then
                    aWaveOverwriteStruct.ElemLoadedByWind = True
                Else
                    aWaveOverwriteStruct.ElemLoadedByWind = False
                End If

                ' A default flag becomes -1 in the structure, which FillForm reads back as default
                ' because the number is negative. For example, a user length of 2.5 is sent as
                ' 2.5, while a defaulted length is sent as -1 whatever the text box holds. The
                ' eight blocks below follow the same rule.
                If SavedIsDefaultLoadDiscretizationLength Then
                    aWaveOverwriteStruct.LoadDiscretization = -1.0#
                Else
                    aWaveOverwriteStruct.LoadDiscretization = SavedLoadDiscretizationLength
                End If

                If SavedIsDefaultMarineGrowthThickness Then
                    aWaveOverwriteStruct.MarineGrowth = -1.0#
                Else
                    aWaveOverwriteStruct.MarineGrowth = SavedMarineGrowthThickness
                End If

                If SavedIsDefaultLocal2Dimension Then
                    aWaveOverwriteStruct.DimForLocal2Force = -1.0#
                Else
                    aWaveOverwriteStruct.DimForLocal2Force = SavedLocal2Dimension
                End If

                If SavedIsDefaultLocal3Dimension Then
                    aWaveOverwriteStruct.DimForLocal3Force = -1.0#
                Else
                    aWaveOverwriteStruct.DimForLocal3Force = SavedLocal3Dimension
                End If

                ' The coefficients use the same -1 marker as the lengths, so a user-entered
                ' coefficient must be zero or more for FillForm to read it back as user-specified.
                If SavedIsDefaultDragCoefficient Then
                    aWaveOverwriteStruct.DragCoeff = -1.0#
                Else
                    aWaveOverwriteStruct.DragCoeff = SavedDragCoefficient
                End If

                If SavedIsDefaultInertiaCoefficient Then
                    aWaveOverwriteStruct.InertiaCoeff = -1.0#
                Else
                    aWaveOverwriteStruct.InertiaCoeff = SavedInertiaCoefficient
                End If

                If SavedIsDefaultShapeCoefficient Then
                    aWaveOverwriteStruct.ShapeCoeff = -1.0#
                Else
                    aWaveOverwriteStruct.ShapeCoeff = SavedShapeCoefficient
                End If

                If SavedIsDefaultIceThickness Then
                    aWaveOverwriteStruct.IceThickness = -1.0#
                Else
                    aWaveOverwriteStruct.IceThickness = SavedIceThickness
                End If

                If SavedIsDefaultShieldingFactor Then
                    aWaveOverwriteStruct.ShieldingFactor = -1.0#
                Else
                    aWaveOverwriteStruct.ShieldingFactor = SavedShieldingFactor
                End If

                ' Sends the filled structure together with the option; the fields are filled the
                ' same way whether Replace or Delete is chosen.
                CallBackDefinitions.AssignLoadsFrameWaveOverwrites.Invoke(aWaveOverwriteStruct, SavedApplyOption)

            End If

        End Sub

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Pulls the wave overwrite assignment of the selection into the form. The callback sets
        ''' aPushCalledFromForm and fills the structure; if the flag comes back False, the form is
        ''' left as it is.
        ''' </summary>
        Private Sub FillForm()

            Dim aPushCalledFromForm As Boolean = False

            Dim aWaveOverwriteStruct As New SAP2000Form.S_WaveOverwrite

            ' This is the same callback FillFormCommandDelegate uses to decide whether the command
            ' is enabled.
            CallBackDefinitions.FrameWaveOverwriteAssignmentForForm.Invoke(aPushCalledFromForm, _
                                                                           aWaveOverwriteStruct)

            If aPushCalledFromForm = True Then

                ' Resets silently first, so entries the structure marks as default show the
                ' computed defaults rather than earlier typed numbers. This also selects Replace.
                ' The single notification pass comes at the end.
                ResetFormToDefaultValues(True)

                ' Booleans map back to the same "Yes" and "No" strings that Apply compares
                ' against.
                If aWaveOverwriteStruct.ElemLoadedByWave = True Then
                    _SelectedIsLoadedByWaveName = "Yes"
                Else
                    _SelectedIsLoadedByWaveName = "No"
                End If

                If aWaveOverwriteStruct.ElemIsFlooded = True Then
                    _SelectedIsFloodedName = "Yes"
                Else
                    _SelectedIsFloodedName = "No"
                End If

                If aWaveOverwriteStruct.ElemLoadedByWind = True Then
                    _SelectedIsLoadedByWindName = "Yes"
                Else
                    _SelectedIsLoadedByWindName = "No"
                End If

                ' Any negative number, not only -1, marks a default, and the value object then
                ' keeps the default set by the reset. A zero or positive number becomes a user
                ' value: for example, 0.0 clears the flag and shows 0. The eight blocks below
                ' follow the same rule.
                If aWaveOverwriteStruct.LoadDiscretization < 0.0# Then
                    _IsDefaultLoadDiscretizationLength = True
                Else
                    _IsDefaultLoadDiscretizationLength = False
                    _LoadDiscretizationLength.Value = aWaveOverwriteStruct.LoadDiscretization
                End If

                If aWaveOverwriteStruct.MarineGrowth < 0.0# Then
                    _IsDefaultMarineGrowthThickness = True
                Else
                    _IsDefaultMarineGrowthThickness = False
                    _MarineGrowthThickness.Value = aWaveOverwriteStruct.MarineGrowth
                End If

                If aWaveOverwriteStruct.DimForLocal2Force < 0.0# Then
                    _IsDefaultLocal2Dimension = True
                Else
                    _IsDefaultLocal2Dimension = False
                    _Local2Dimension.Value = aWaveOverwriteStruct.DimForLocal2Force
                End If

                If aWaveOverwriteStruct.DimForLocal3Force < 0.0# Then
                    _IsDefaultLocal3Dimension = True
                Else
                    _IsDefaultLocal3Dimension = False
                    _Local3Dimension.Value = aWaveOverwriteStruct.DimForLocal3Force
                End If

                If aWaveOverwriteStruct.DragCoeff < 0.0# Then
                    _IsDefaultDragCoefficient = True
                Else
                    _IsDefaultDragCoefficient = False
                    _DragCoefficient.Value = aWaveOverwriteStruct.DragCoeff
                End If

                If aWaveOverwriteStruct.InertiaCoeff < 0.0# Then
                    _IsDefaultInertiaCoefficient = True
                Else
                    _IsDefaultInertiaCoefficient = False
                    _InertiaCoefficient.Value = aWaveOverwriteStruct.InertiaCoeff
                End If

                If aWaveOverwriteStruct.ShapeCoeff < 0.0# Then
                    _IsDefaultShapeCoefficient = True
                Else
                    _IsDefaultShapeCoefficient = False
                    _ShapeCoefficient.Value = aWaveOverwriteStruct.ShapeCoeff
                End If

                If aWaveOverwriteStruct.IceThickness < 0.0# Then
                    _IsDefaultIceThickness = True
                Else
                    _IsDefaultIceThickness = False
                    _IceThickness.Value = aWaveOverwriteStruct.IceThickness
                End If

                If aWaveOverwriteStruct.ShieldingFactor < 0.0# Then
                    _IsDefaultShieldingFactor = True
                Else
                    _IsDefaultShieldingFactor = False
                    _ShieldingFactor.Value = aWaveOverwriteStruct.ShieldingFactor
                End If

                ' Raises all notifications once, after every field holds its final value.
                DoOnPropertyChangedForFormReset()

            End If

        End Sub

        ''' <summary>
        ''' Cached after the first successful search of the view, and stays Nothing until the search
        ''' finds the button.
        ''' </summary>
        Private myFillFormButton As System.Windows.Controls.Button = Nothing

        ''' <summary>
        ''' Returns Nothing while the button is enabled or cannot be found, and a fixed explanation
        ''' while it is disabled. SelectionWasChanged announces this property after re-evaluating
        ''' the Fill Form command.
        ''' </summary>
        Public ReadOnly Property ReasonFillFormButtonIsDisabled As String
            Get
                If myFillFormButton Is Nothing Then
                    ' Looks for the button through EnumVisualForButton with the key
                    ' "IsFillFormButton", and fills myFillFormButton when it is found. The search
                    ' repeats on each read until it succeeds.
                    EnumVisualForButton(View, "IsFillFormButton", myFillFormButton)
                End If
                If myFillFormButton Is Nothing OrElse myFillFormButton.IsEnabled Then
                    Return Nothing
                Else
                    Return "This button is enabled when a single frame object that is assigned an auto wave overwrite is selected"
                End If
            End Get
        End Property

#End Region

#Region " Support Classes "

        ''' <summary>
        ''' Command whose action is Apply. It requires an unlocked model and at least one selected
        ''' frame object.
        ''' </summary>
        Public Class AssignCommandDelegate

            Inherits DelegateCommand


            Sub New(ByVal action As Action)

                MyBase.New(action)

            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

                ' Zero selected frame objects disables the command even when the model is
                ' unlocked.
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0

            End Function

        End Class

        ''' <summary>
        ''' Command enabled only when the callback reports a readable assignment for the current
        ''' selection.
        ''' </summary>
        Public Class FillFormCommandDelegate

            Inherits DelegateCommand


            Sub New(ByVal action As Action)

                MyBase.New(action)

            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

                Dim aPushCalledFromForm As Boolean = False

                Dim aWaveOverwriteStruct As New SAP2000Form.S_WaveOverwrite

                ' Queries through the same callback FillForm uses, so the enabled state and the
                ' fill agree on when data is available. The structure filled here is discarded.
                CallBackDefinitions.FrameWaveOverwriteAssignmentForForm.Invoke(aPushCalledFromForm, _
                                                                               aWaveOverwriteStruct)

                Return aPushCalledFromForm

            End Function

        End Class

        ''' <summary>
        ''' Maps a bound property name to the matching structure field name, saved number and value
        ''' field, then lets SetTextBoxDouble set up the box. Returns True for the nine numeric
        ''' properties, and False for a missing text box or any other name.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False
            ' The structure type is passed to SetTextBoxDouble together with a field name taken
            ' from a lambda, so a renamed structure field stays in step.
            Dim t As Type = GetType(SAP2000Form.S_WaveOverwrite)
            Select Case propertyName
                Case NameOf(LoadDiscretizationLength)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.LoadDiscretization), SavedLoadDiscretizationLength, _LoadDiscretizationLength)
                    Return True
                Case NameOf(MarineGrowthThickness)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.MarineGrowth), SavedMarineGrowthThickness, _MarineGrowthThickness)
                    Return True
                Case NameOf(Local2Dimension)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.DimForLocal2Force), SavedLocal2Dimension, _Local2Dimension)
                    Return True
                Case NameOf(Local3Dimension)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.DimForLocal3Force), SavedLocal3Dimension, _Local3Dimension)
                    Return True
                Case NameOf(DragCoefficient)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.DragCoeff), SavedDragCoefficient, _DragCoefficient)
                    Return True
                Case NameOf(InertiaCoefficient)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.InertiaCoeff), SavedInertiaCoefficient, _InertiaCoefficient)
                    Return True
                Case NameOf(ShapeCoefficient)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.ShapeCoeff), SavedShapeCoefficient, _ShapeCoefficient)
                    Return True
                Case NameOf(IceThickness)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.IceThickness), SavedIceThickness, _IceThickness)
                    Return True
                Case NameOf(ShieldingFactor)
                    SetTextBoxDouble(oneTextBox, propertyName, t, cReflectionHelper.GetPropertyName(Of SAP2000Form.S_WaveOverwrite, Double)(Function(obj) obj.ShieldingFactor), SavedShieldingFactor, _ShieldingFactor)
                    Return True
                ' Names other than the nine numeric properties are left for the caller to handle.
                Case Else
                    Return False
            End Select
        End Function

#End Region

    End Class

End Namespace
