' Backs the dialog that divides the selected area objects, holding one set of divide options and
' handing them to a callback when applied. Each option has an instance field bound to the view and
' a Shared "Saved" twin, so the values applied last are restored each time a new dialog instance
' opens. On construction the Saved values are copied into the fields, the view is created, and the
' selection counts are read on every activation. Apply validates the view, copies the fields back
' into the Saved twins, and passes those twins to CallBackDefinitions.EditAreaDivide. A reset
' restores the built-in defaults on the form only, without touching the Saved values.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports SAP2000UI.CallBackDelegates

Namespace SAP2000UI
''' <summary>
''' View model for the area divide dialog; the base ViewModelBaseEdit supplies View, validation,
''' translation and the text box helpers used below.
''' </summary>
Public Class EditAreaDivideViewModel
    Inherits ViewModelBaseEdit

#Region "Command class definition"
    ''' <summary>
    ''' Command bound to the Apply button; its availability depends on shared model state rather
    ''' than on anything in this view model.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Enabled only while the model is unlocked and at least one area object is selected; with
        ''' zero selected areas the button is disabled even if every field is valid.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return (ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0)
        End Function
    End Class

    ''' <summary>
    ''' Description attribute bound to this view model through MyType, so the enum members below can
    ''' carry descriptions resolved against EditAreaDivideViewModel.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description:=Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(EditAreaDivideViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Runs once per process before the first instance is built, so the length defaults reflect the
    ''' database units current at that moment. A later change of database units does not recompute
    ''' them; only ResetFormToDefaultValues recalculates them.
    ''' </summary>
    Shared Sub New()
        ' Default size is 1.2 m in metric databases and 48 in otherwise, each converted to
        ' database units. With a factor of 1 the metric default is 1.2; with a factor of 1000 it
        ' is 1200.
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            SavedSize12 = 1.2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.m)
        Else
            SavedSize12 = 48 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
        End If
        ' The second size and the general divide maximum start equal to the first, so all three
        ' length defaults match until the user changes one.
        SavedSize13 = SavedSize12
        SavedCookieCutLineRotation = 0
        SavedGeneralDivideMaxSize = SavedSize12
        SavedPointOnEdgeIntersectionWithGrids = False
        SavedPointOnEdgeIntersectionWithStraightFrames = False
        SavedPointOnEdgePoints = False
        SavedCookieCutExtendLines = False
        SavedLocalAxesSameOnEdge = False
        SavedLocalAxesSameOnFace = False
        SavedRestraintsAddedOnEdge = False
        SavedRestraintsAddedOnFace = False
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The parameterless form passes -1 as the view action to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors; the Saved values must be copied before CreateView so the
    ''' view binds to the restored values rather than to defaults.
    ''' </summary>
    Private Sub DoNewActions()
        ' Only the option and check box fields are restored here; the numeric fields are reached
        ' through SetTextBox, which receives both the Saved value and the backing field.
        _DivideOption = SavedDivideOption
        _PointOnEdgeIntersectionWithGrids = SavedPointOnEdgeIntersectionWithGrids
        _PointOnEdgeIntersectionWithStraightFrames = SavedPointOnEdgeIntersectionWithStraightFrames
        _PointOnEdgePoints = SavedPointOnEdgePoints
        _CookieCutExtendLines = SavedCookieCutExtendLines
        _LocalAxesSameOnEdge = SavedLocalAxesSameOnEdge
        _LocalAxesSameOnFace = SavedLocalAxesSameOnFace
        _RestraintsAddedOnEdge = SavedRestraintsAddedOnEdge
        _RestraintsAddedOnFace = SavedRestraintsAddedOnFace

        ' After the view exists, Activated is hooked so the selection flags and Apply state
        ' refresh whenever the dialog comes back into focus. The user may have changed the
        ' selection in the model meanwhile.
        CreateView(ViewEnum.EditAreaDivide, Nothing)
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        ' Called directly once so the selection flags and command state are correct before any
        ' Activated event. This also covers the case where no view was created.
        FormActivated(Nothing, Nothing)
    End Sub
#End Region

#Region "Properties and Commands"
    Private _DivideOption As eDivideOption
    ''' <summary>
    ''' Selected divide method. The six Option...Selected properties are derived from it, so the
    ''' setter raises change notifications for all of them as well as for itself.
    ''' </summary>
    Public Property DivideOption As eDivideOption
        Get
            Return _DivideOption
        End Get
        Set(value As eDivideOption)
            _DivideOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.DivideOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionNumberOfObjectsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionObjectsOfThisMaximumSizeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionPointsOnAreaEdgesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionCookieCutBasedOnStraightFramesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionCookieCutBasedOnPointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionGeneralDivideSelected))
        End Set
    End Property

    ''' <summary>
    ''' Default method for the first dialog opened in a session; later dialogs get whatever Apply
    ''' saved last.
    ''' </summary>
    Private Shared SavedDivideOption As eDivideOption = eDivideOption.NumberOfObjects

    ''' <summary>
    ''' Integer count for the number-of-objects method; validated as present, numeric and greater
    ''' than zero, with no unit conversion.
    ''' </summary>
    Private _Number12 As cValueInteger
    <UnitType(cDisplayUnit.eType.NoConversion), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property Number12 As cValueInteger
        Get
            Return _Number12
        End Get
        Set(value As cValueInteger)
            _Number12 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number12))
        End Set
    End Property

    ''' <summary>
    ''' Second count for the number-of-objects method, with the same validation as Number12.
    ''' </summary>
    Private _Number13 As cValueInteger
    <UnitType(cDisplayUnit.eType.NoConversion), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property Number13 As cValueInteger
        Get
            Return _Number13
        End Get
        Set(value As cValueInteger)
            _Number13 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number13))
        End Set
    End Property

    ''' <summary>
    ''' Both counts default to 2. They are read by SetTextBox and sent to the callback, and they are
    ''' overwritten only by SaveSharedData.
    ''' </summary>
    Private Shared SavedNumber12 As Integer = 2
    Private Shared SavedNumber13 As Integer = 2

    ''' <summary>
    ''' Length in database units, shown in the current display length units; validation rejects zero
    ''' and negative input.
    ''' </summary>
    Private _Size12 As cValueDouble
    <UnitType(cDisplayUnit.eType.LengthUnitsAll), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property Size12 As cValueDouble
        Get
            Return _Size12
        End Get
        Set(value As cValueDouble)
            _Size12 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size12))
        End Set
    End Property

    Private _Size13 As cValueDouble
    <UnitType(cDisplayUnit.eType.LengthUnitsAll), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property Size13 As cValueDouble
        Get
            Return _Size13
        End Get
        Set(value As cValueDouble)
            _Size13 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size13))
        End Set
    End Property

    ''' <summary>
    ''' Set in the Shared constructor from the database unit system, not by an initializer, so they
    ''' stay 0 only until that constructor has run.
    ''' </summary>
    Private Shared SavedSize12 As Double
    Private Shared SavedSize13 As Double


    ''' <summary>
    ''' Rotation angle shown in the current angle units; unlike the sizes it has no
    ''' greater-than-zero rule, so zero and negative angles pass validation.
    ''' </summary>
    Private _CookieCutLineRotation As cValueDouble
    <UnitType(cDisplayUnit.eType.AngleUnits), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property CookieCutLineRotation As cValueDouble
        Get
            Return _CookieCutLineRotation
        End Get
        Set(value As cValueDouble)
            _CookieCutLineRotation = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.CookieCutLineRotation))
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 through the Shared constructor.
    ''' </summary>
    Private Shared SavedCookieCutLineRotation As Double

    ''' <summary>
    ''' Maximum object size for the general divide method; validated like the other lengths.
    ''' </summary>
    Private _GeneralDivideMaxSize As cValueDouble
    <UnitType(cDisplayUnit.eType.LengthUnitsAll), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property GeneralDivideMaxSize As cValueDouble
        Get
            Return _GeneralDivideMaxSize
        End Get
        Set(value As cValueDouble)
            _GeneralDivideMaxSize = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.GeneralDivideMaxSize))
        End Set
    End Property

    Private Shared SavedGeneralDivideMaxSize As Double

    ''' <summary>
    ''' Check box options for the points-on-edges method, the cookie cut line extension, and the
    ''' local axes and restraint rules for added points. Each has a Saved twin restored in
    ''' DoNewActions and written by SaveSharedData.
    ''' </summary>
    Private _PointOnEdgeIntersectionWithGrids As Boolean
    Public Property PointOnEdgeIntersectionWithGrids As Boolean
        Get
            Return _PointOnEdgeIntersectionWithGrids
        End Get
        Set(value As Boolean)
            _PointOnEdgeIntersectionWithGrids = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgeIntersectionWithGrids))
        End Set
    End Property

    Private Shared SavedPointOnEdgeIntersectionWithGrids As Boolean

    Private _PointOnEdgeIntersectionWithStraightFrames As Boolean
    Public Property PointOnEdgeIntersectionWithStraightFrames As Boolean
        Get
            Return _PointOnEdgeIntersectionWithStraightFrames
        End Get
        Set(value As Boolean)
            _PointOnEdgeIntersectionWithStraightFrames = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgeIntersectionWithStraightFrames))
        End Set
    End Property

    Private Shared SavedPointOnEdgeIntersectionWithStraightFrames As Boolean

    Private _PointOnEdgePoints As Boolean
    Public Property PointOnEdgePoints As Boolean
        Get
            Return _PointOnEdgePoints
        End Get
        Set(value As Boolean)
            _PointOnEdgePoints = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgePoints))
        End Set
    End Property

    Private Shared SavedPointOnEdgePoints As Boolean

    Private _CookieCutExtendLines As Boolean
    Public Property CookieCutExtendLines As Boolean
        Get
            Return _CookieCutExtendLines
        End Get
        Set(value As Boolean)
            _CookieCutExtendLines = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.CookieCutExtendLines))
        End Set
    End Property

    Private Shared SavedCookieCutExtendLines As Boolean

    Private _LocalAxesSameOnEdge As Boolean
    Public Property LocalAxesSameOnEdge As Boolean
        Get
            Return _LocalAxesSameOnEdge
        End Get
        Set(value As Boolean)
            _LocalAxesSameOnEdge = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.LocalAxesSameOnEdge))
        End Set
    End Property

    Private Shared SavedLocalAxesSameOnEdge As Boolean

    Private _LocalAxesSameOnFace As Boolean
    Public Property LocalAxesSameOnFace As Boolean
        Get
            Return _LocalAxesSameOnFace
        End Get
        Set(value As Boolean)
            _LocalAxesSameOnFace = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.LocalAxesSameOnFace))
        End Set
    End Property

    Private Shared SavedLocalAxesSameOnFace As Boolean

    Private _RestraintsAddedOnEdge As Boolean
    Public Property RestraintsAddedOnEdge As Boolean
        Get
            Return _RestraintsAddedOnEdge
        End Get
        Set(value As Boolean)
            _RestraintsAddedOnEdge = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.RestraintsAddedOnEdge))
        End Set
    End Property

    Private Shared SavedRestraintsAddedOnEdge As Boolean

    Private _RestraintsAddedOnFace As Boolean
    Public Property RestraintsAddedOnFace As Boolean
        Get
            Return _RestraintsAddedOnFace
        End Get
        Set(value As Boolean)
            _RestraintsAddedOnFace = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.RestraintsAddedOnFace))
        End Set
    End Property

    Private Shared SavedRestraintsAddedOnFace As Boolean

    ''' <summary>
    ''' Each Option...Selected property is true only while _DivideOption holds its matching value,
    ''' so at most one of the six is true at a time. The values are computed on read, which is why
    ''' the DivideOption setter and OnPropertyChangedForReset must raise all six names.
    ''' </summary>
    Public ReadOnly Property OptionNumberOfObjectsSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.NumberOfObjects
        End Get
    End Property

    Public ReadOnly Property OptionObjectsOfThisMaximumSizeSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.ObjectsOfThisMaximumSize
        End Get
    End Property

    Public ReadOnly Property OptionPointsOnAreaEdgesSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.PointsOnAreaEdges
        End Get
    End Property

    Public ReadOnly Property OptionCookieCutBasedOnStraightFramesSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.CookieCutBasedOnStraightFrames
        End Get
    End Property

    Public ReadOnly Property OptionCookieCutBasedOnPointsSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.CookieCutBasedOnPoints
        End Get
    End Property

    Public ReadOnly Property OptionGeneralDivideSelected As Boolean
        Get
            Return _DivideOption = eDivideOption.GeneralDivide
        End Get
    End Property

    ''' <summary>
    ''' Cached flag set only by UpdateSelectedPointAndFrameObjects; it does not follow the selection
    ''' until the next activation.
    ''' </summary>
    Public ReadOnly Property IsPointObjectSelected() As Boolean
        Get
            Return _IsPointObjectSelected
        End Get
    End Property

    Private _IsPointObjectSelected As Boolean
    ''' <summary>
    ''' Cached flag for selected straight frames, refreshed at the same points as
    ''' IsPointObjectSelected.
    ''' </summary>
    Public ReadOnly Property IsStraightFrameObjectSelected() As Boolean
        Get
            Return _IsStraightFrameObjectSelected
        End Get
    End Property

    Private _IsStraightFrameObjectSelected As Boolean

    ''' <summary>
    ''' Each read builds a new ApplyCommandDelegate around Apply. UpdateApply therefore also raises
    ''' a property change for ApplyCommand, so the view reads the command again and re-queries
    ''' CanExecute.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub()
                                                Apply()
                                            End Sub)
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new DelegateCommand wrapping ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
#End Region

#Region "Overrides - SharedData and Language"
    ''' <summary>
    ''' Key for this dialog; the txt properties below each pass their English text to GetTranslation
    ''' and return the result for display.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DivideSelectedAreas"
        End Get
    End Property

    Public ReadOnly Property txtDivideSelectedAreas As String
        Get
            Return GetTranslation("Divide Selected Areas")
        End Get
    End Property

    Public ReadOnly Property txtDivideOptions As String
        Get
            Return GetTranslation("Divide Options")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaintoThisNumberofObjects As String
        Get
            Return GetTranslation("Divide Area into This Number of Objects    (Quads and Triangles Only)")
        End Get
    End Property

    Public ReadOnly Property txtAlongEdgefromPoint1to2 As String
        Get
            Return GetTranslation("Along Edge from Point 1 to 2")
        End Get
    End Property

    Public ReadOnly Property txtAlongEdgefromPoint1to3 As String
        Get
            Return GetTranslation("Along Edge from Point 1 to 3")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaIntoObjectsofThisMaximumSize As String
        Get
            Return GetTranslation("Divide Area Into Objects of This Maximum Size    (Quads and Triangles Only)")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaBasedonPointsonAreaEdges As String
        Get
            Return GetTranslation("Divide Area Based on Points on Area Edges    (Quads and Triangles Only)")
        End Get
    End Property

    Public ReadOnly Property txtPointsDeterminedFrom As String
        Get
            Return GetTranslation("Points Determined From:")
        End Get
    End Property

    Public ReadOnly Property txtIntersectionsofVisibleStraightGridLineswithAreaEdges As String
        Get
            Return GetTranslation("Intersections of Visible Straight Grid Lines with Area Edges")
        End Get
    End Property

    Public ReadOnly Property txtIntersectionsofSelectedStraightFrameObjectswithAreaEdges As String
        Get
            Return GetTranslation("Intersections of Selected Straight Frame Objects with Area Edges")
        End Get
    End Property

    Public ReadOnly Property txtSelectedPointObjectsonAreaEdges As String
        Get
            Return GetTranslation("Selected Point Objects on Area Edges")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaUsingCookieCutBasedonSelectedStraightFrameObjects As String
        Get
            Return GetTranslation("Divide Area Using Cookie Cut Based on Selected Straight Frame Objects")
        End Get
    End Property

    Public ReadOnly Property txtExtendAllSelectedFrameLinestoIntersectAreaEdges As String
        Get
            Return GetTranslation("Extend All Selected Frame Lines to Intersect Area Edges")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaUsingCookieCutBasedonSelectedPointObjects As String
        Get
            Return GetTranslation("Divide Area Using Cookie Cut Based on Selected Point Objects")
        End Get
    End Property

    Public ReadOnly Property txtRotationofCutLinesfromAreaLocalAxes As String
        Get
            Return GetTranslation("Rotation of Cut Lines from Area Local Axes")
        End Get
    End Property

    Public ReadOnly Property txtDivideAreaUsingGeneralDivideToolBasedonSelectedPointsandFrames As String
        Get
            Return GetTranslation("Divide Area Using General Divide Tool Based on Selected Points and Frames")
        End Get
    End Property

    Public ReadOnly Property txtMaximumSizeofDividedObject As String
        Get
            Return GetTranslation("Maximum Size of Divided Object")
        End Get
    End Property

    Public ReadOnly Property txtLocalAxesForAddedPoints As String
        Get
            Return GetTranslation("Local Axes for Added Points")
        End Get
    End Property

    Public ReadOnly Property txtMakeSameonEdgeIfAdjacentCornersHaveSameLocalAxesDefinition As String
        Get
            Return GetTranslation("Make Same on Edge If Adjacent Corners Have Same Local Axes Definition")
        End Get
    End Property

    Public ReadOnly Property txtMakeSameonFaceIfAllCornersHaveSameLocalAxesDefinition As String
        Get
            Return GetTranslation("Make Same on Face If All Corners Have Same Local Axes Definition")
        End Get
    End Property

    Public ReadOnly Property txtRestraintsandConstraintsforAddedPoints As String
        Get
            Return GetTranslation("Restraints and Constraints for Added Points")
        End Get
    End Property

    Public ReadOnly Property txtAddonEdgeWhenRestraintsConstraintsExistatAdjacentCornerPoints As String
        Get
            Return GetTranslation("Add on Edge When Restraints/Constraints Exist at Adjacent Corner Points")
        End Get
    End Property

    Public ReadOnly Property txtAppliesifaddededgepointandadjacentcornerpointshavesamelocalaxesdefinition As String
        Get
            Return GetTranslation("(Applies if added edge point and adjacent corner points have same local axes definition)")
        End Get
    End Property

    Public ReadOnly Property txtAddonFaceWhenRestraintsConstraintsExistatAllCornerPoints As String
        Get
            Return GetTranslation("Add on Face When Restraints/Constraints Exist at All Corner Points")
        End Get
    End Property

    Public ReadOnly Property txtAppliesifaddedfacepointandallcornerpointshavesamelocalaxesdefinition As String
        Get
            Return GetTranslation("(Applies if added face point and all corner points have same local axes definition)")
        End Get
    End Property

    ''' <summary>
    ''' Help topics returned for both hosting applications point to the area divide topic.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DivideAreas
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DivideAreas
        End Get
    End Property
#End Region

#Region "Add/Edit Specific Code"
    ''' <summary>
    ''' Handler for View.Activated, also called once from DoNewActions. The flags are refreshed
    ''' before the Apply state so the dialog's displayed state matches the current selection.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
        UpdateSelectedPointAndFrameObjects()
        UpdateApply()
    End Sub

    ''' <summary>
    ''' Only the four unit-bearing values are handled here; Number12 and Number13 use NoConversion
    ''' and are skipped. Each Value is assigned back to itself after the notifications, so the same
    ''' number goes through its setter again once the new units are in effect.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(Size12)
        OnPropertyChanged(Size13)
        OnPropertyChanged(CookieCutLineRotation)
        OnPropertyChanged(GeneralDivideMaxSize)
        Size12.Value = Size12.Value
        Size13.Value = Size13.Value
        CookieCutLineRotation.Value = CookieCutLineRotation.Value
        GeneralDivideMaxSize.Value = GeneralDivideMaxSize.Value
    End Sub

    ''' <summary>
    ''' Count the base class uses for this dialog: the selected area objects, the same count that
    ''' gates ApplyCommand.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ''' <summary>
    ''' Restores the built-in defaults on the form only; the Saved values stay as they are until the
    ''' next Apply. It writes through the backing fields, so _Number12, _Number13, _Size12, _Size13,
    ''' _CookieCutLineRotation and _GeneralDivideMaxSize must already hold objects. Otherwise the
    ''' Value assignments throw.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _DivideOption = eDivideOption.NumberOfObjects
        _Number12.Value = 2
        _Number13.Value = 2
        ' Repeats the Shared constructor's rule against the database units current now, so a reset
        ' after a unit system change gives, for example, 1.2 m or 48 in converted with the present
        ' factor.
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            _Size12.Value = 1.2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.m)
        Else
            _Size12.Value = 48 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
        End If
        ' The second size and the general maximum copy the recomputed first size, so all three
        ' match again after a reset.
        _Size13.Value = _Size12.Value
        _CookieCutLineRotation.Value = 0
        _GeneralDivideMaxSize.Value = _Size12.Value
        _PointOnEdgeIntersectionWithGrids = False
        _PointOnEdgeIntersectionWithStraightFrames = False
        _PointOnEdgePoints = False
        _CookieCutExtendLines = False
        _LocalAxesSameOnEdge = False
        _LocalAxesSameOnFace = False
        _RestraintsAddedOnEdge = False
        _RestraintsAddedOnFace = False
        ' Fields were written directly, bypassing the property setters, so one batch of
        ' notifications is raised here instead.
        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Raises change notifications for every bound property, including the six derived option
    ''' flags. A property added to the form must be listed here as well, or a reset will not update
    ''' its control.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.DivideOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionNumberOfObjectsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionObjectsOfThisMaximumSizeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionPointsOnAreaEdgesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionCookieCutBasedOnStraightFramesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionCookieCutBasedOnPointsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.OptionGeneralDivideSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number12))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number13))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size12))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size13))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.CookieCutLineRotation))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.GeneralDivideMaxSize))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgeIntersectionWithGrids))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgeIntersectionWithStraightFrames))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.PointOnEdgePoints))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.CookieCutExtendLines))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.LocalAxesSameOnEdge))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.LocalAxesSameOnFace))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.RestraintsAddedOnEdge))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.RestraintsAddedOnFace))
    End Sub

    ''' <summary>
    ''' Copies every instance field into its Shared twin, making these the values the next dialog
    ''' instance restores. It reads .Value from the six value objects, so those must exist.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedDivideOption = _DivideOption
        SavedNumber12 = _Number12.Value
        SavedNumber13 = _Number13.Value
        SavedSize12 = _Size12.Value
        SavedSize13 = _Size13.Value
        SavedCookieCutLineRotation = _CookieCutLineRotation.Value
        SavedGeneralDivideMaxSize = _GeneralDivideMaxSize.Value
        SavedPointOnEdgeIntersectionWithGrids = _PointOnEdgeIntersectionWithGrids
        SavedPointOnEdgeIntersectionWithStraightFrames = _PointOnEdgeIntersectionWithStraightFrames
        SavedPointOnEdgePoints = _PointOnEdgePoints
        SavedCookieCutExtendLines = _CookieCutExtendLines
        SavedLocalAxesSameOnEdge = _LocalAxesSameOnEdge
        SavedLocalAxesSameOnFace = _LocalAxesSameOnFace
        SavedRestraintsAddedOnEdge = _RestraintsAddedOnEdge
        SavedRestraintsAddedOnFace = _RestraintsAddedOnFace
    End Sub

    ''' <summary>
    ''' Re-evaluates CanExecute and notifies the view that ApplyCommand changed; the command itself
    ''' has no memory of the selection or model lock.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Runs only when there is no view or the view passes validation. When validation fails,
    ''' nothing is saved and the callback is not invoked.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' The callback below is given the Saved values, not the instance fields, so saving
            ' must come first. Without it the callback would receive the previous Apply's
            ' settings.
            SaveSharedData()

            ' Passes all fifteen settings positionally; the argument order must match the
            ' EditAreaDivide delegate signature.
            CallBackDefinitions.EditAreaDivide.Invoke(SavedDivideOption, SavedNumber12, SavedNumber13, SavedSize12, SavedSize13, SavedPointOnEdgeIntersectionWithGrids, SavedPointOnEdgeIntersectionWithStraightFrames, SavedPointOnEdgePoints, SavedCookieCutExtendLines, SavedCookieCutLineRotation, SavedGeneralDivideMaxSize, SavedLocalAxesSameOnEdge, SavedLocalAxesSameOnFace, SavedRestraintsAddedOnEdge, SavedRestraintsAddedOnFace)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the two selection flags from the model and clears a cookie cut choice that no
    ''' longer has inputs. For example, with DivideOption set to CookieCutBasedOnPoints and zero
    ''' selected point objects, the option falls back to NumberOfObjects.
    ''' </summary>
    Private Sub UpdateSelectedPointAndFrameObjects()
        _IsPointObjectSelected = SAPData.NumberSelectedPointObjects > 0
        _IsStraightFrameObjectSelected = SAPData.NumberSelectedFrameStraightObjects > 0
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.IsPointObjectSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.IsStraightFrameObjectSelected))
        ' Only the two cookie cut methods are checked; every other method is left as chosen
        ' regardless of the selection.
        Dim resetDivideOption = False
        If (_DivideOption = eDivideOption.CookieCutBasedOnStraightFrames _
            AndAlso _IsStraightFrameObjectSelected = False) Then
            resetDivideOption = True
        ElseIf (_DivideOption = eDivideOption.CookieCutBasedOnPoints _
            AndAlso _IsPointObjectSelected = False) Then
            resetDivideOption = True
        End If

        If resetDivideOption Then
            ' Assigned through the property rather than the field so the option flags notify the
            ' view and the radio buttons move with the value.
            DivideOption = eDivideOption.NumberOfObjects
        End If
    End Sub

    ''' <summary>
    ''' Maps a bound property name to the typed helper, handing over the property's name, its Saved
    ''' value and its backing field. It returns True when one of the six numeric properties was
    ''' handled. It returns False for a null text box or any other name.
    ''' </summary>
    Public Overloads Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim viewModelType As Type = GetType(EditAreaDivideViewModel)
        Select Case propertyName
            Case NameOf(Number12)
                ' Number12 and Number13 use the integer helper; the four remaining properties use
                ' the double helper.
                SetTextBoxInteger(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number12), SavedNumber12, _Number12)
                Return True
            Case NameOf(Number13)
                SetTextBoxInteger(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Number13), SavedNumber13, _Number13)
                Return True
            Case NameOf(Size12)
                SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size12), SavedSize12, _Size12)
                Return True
            Case NameOf(Size13)
                SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.Size13), SavedSize13, _Size13)
                Return True
            Case NameOf(CookieCutLineRotation)
                SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.CookieCutLineRotation), SavedCookieCutLineRotation, _CookieCutLineRotation)
                Return True
            Case NameOf(GeneralDivideMaxSize)
                SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Function(obj As EditAreaDivideViewModel) obj.GeneralDivideMaxSize), SavedGeneralDivideMaxSize, _GeneralDivideMaxSize)
                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

#Region "Public Enums"
    ''' <summary>
    ''' Divide methods, numbered from 1. Each is passed unchanged to the callback, and the
    ''' Option...Selected properties compare against these members directly.
    ''' </summary>
    Public Enum eDivideOption
        <cDescription("")> NumberOfObjects = 1
        <cDescription("")> ObjectsOfThisMaximumSize = 2
        <cDescription("")> PointsOnAreaEdges = 3
        <cDescription("")> CookieCutBasedOnStraightFrames = 4
        <cDescription("")> CookieCutBasedOnPoints = 5
        <cDescription("")> GeneralDivide = 6
    End Enum
#End Region
End Class
End Namespace
