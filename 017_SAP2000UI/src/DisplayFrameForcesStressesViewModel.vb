' Drives a form that chooses how frame forces or stresses are drawn for one load case or combo:
' force or stress, the component, the stress point, diagram or S11 contour, diagram scaling and
' options, and the contour range. The form's working values live in instance fields that the view
' binds to through property-changed notifications. Class-level Shared "Saved" fields keep the last
' applied values for every instance: DoNewActions copies them in when the form is built, and
' SaveSharedData copies them back on Apply. Apply then finds the case or combo through callbacks,
' picks a step value from the analysis case type, and hands the saved values to the
' DisplayFrameForces callback. Two reset commands refill the fields, either with defaults or with
' the settings a callback reports for the current window, and then OnPropertyChangedForReset
' refreshes every binding in one pass.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports CSIMDIForm
Imports CSIMDIForm.cEnumerations
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.cCallBackDefinitions

Namespace SAP2000UI
    ''' <summary>
    ''' Extends the base view model for case and combo selection. The case and combo, steady-state
    ''' and multi-value inputs come from the base. This class adds the frame force and stress
    ''' display inputs and overrides Apply, SaveSharedData and the reset logic so that both groups
    ''' are saved and restored together.
    ''' </summary>
    Public Class DisplayFrameForcesStressesViewModel
        Inherits ViewModelBaseDisplayWithCaseComboSelection

#Region " Constructors "

        ''' <summary>
        ''' Passes eViewAction.DoNothing to the base class and then runs DoNewActions, so a form
        ''' built without a requested action still starts from the last saved selections.
        ''' </summary>
        Public Sub New()
            'Called on startup
            MyBase.New(eViewAction.DoNothing)

            DoNewActions()
        End Sub

        ''' <summary>
        ''' Forwards the caller's view action to the base constructor. It then loads the saved
        ''' selections the same way the parameterless constructor does, so both entry points start
        ''' from identical form state.
        ''' </summary>
        Public Sub New(ByVal viewAction As eViewAction)
            'Called from main menu form
            MyBase.New(viewAction)

            DoNewActions()
        End Sub

#End Region

#Region "DoNewActions"

        ''' <summary>
        ''' Loads the Shared saved values into the instance backing fields, rebuilds the fixed
        ''' stress point list, and only then calls the base, so anything the base does in its
        ''' DoNewActions already sees this form's values.
        ''' </summary>
        Protected Overrides Sub DoNewActions()

            'get existing values
            '--------------------------------------------
            Me._SelectedCaseComboName = SavedSelectedCaseComboName
            ' Assigning the backing fields rather than the public properties raises no
            ' PropertyChanged events while the form is still being built. The view therefore reads
            ' these values when it first binds, not through notifications.
            Me._SteadyStateType = SavedSteadyStateType
            Me._MultiValueType = SavedMultiValueType

            Me._DisplayType = SavedDisplayType
            Me._ComponentForce = SavedComponentForce
            Me._ComponentStress = SavedComponentStress
            Me._SelectedStressPointName = SavedSelectedStressPointName
            Me._PlotType = SavedPlotType
            Me._ScalingType = SavedScalingType
            Me._DiagramOption = SavedDiagramOption
            Me._ContourRangeType = SavedContourRangeType

            'values that are always the same
            '--------------------------------------------
            Me._StressPointNameList.Clear()
            ' Entries are added in the same order as the eStressPoint members, so list index i
            ' matches enum value i (StressMax is 0, Point0 is 3, Point16 is 19). Each text must
            ' also match what Apply parses back with GetEnumIntegerValueFromDescription using the
            ' same False flag.
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.StressMax, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.StressMin, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.StressMaxMin, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point0, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point1, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point2, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point3, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point4, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point5, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point6, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point7, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point8, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point9, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point10, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point11, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point12, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point13, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point14, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point15, False))
            Me._StressPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eStressPoint.Point16, False))

            ' The base part of the set-up runs last, after this form's fields and list are filled.
            MyBase.DoNewActions()

        End Sub

#End Region

#Region " Protected Overrides Functions "

        ''' <summary>
        ''' Asks the base class to build the DisplayFrameForcesStresses view, with Nothing as the
        ''' second argument.
        ''' </summary>
        Protected Overrides Sub CreateViewNow()

            CreateView(ViewEnum.DisplayFrameForcesStresses, Nothing)

        End Sub

#End Region

#Region "Shared Data - Form Inputs"

        ''' <summary>
        ''' The enums below write &lt;cDescription(...)&gt;. VB resolves that attribute name to this
        ''' nested cDescriptionAttribute class by adding the Attribute suffix, so every description
        ''' here is tied to this view model rather than to another form's attribute class.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            ''' <summary>
            ''' Passes the description text unchanged to the base attribute.
            ''' </summary>
            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            ''' <summary>
            ''' Reports DisplayFrameForcesStressesViewModel as the owning type to
            ''' cDescriptionAttributeBase.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(DisplayFrameForcesStressesViewModel)
                End Get
            End Property

        End Class

        ''' <summary>
        ''' Numbering starts at 1, so an enum field left at its default of 0 matches no member. In
        ''' that case DisplayTypeForceSelected and DisplayTypeStressSelected both read False, and so
        ''' do DiagramIsShown and StressContourIsShown.
        ''' </summary>
        Public Enum eDisplayType
            <cDescription("Force")> Force = 1
            <cDescription("Stress")> Stress = 2
        End Enum

        ''' <summary>
        ''' The values 1 to 6 go unchanged to the DisplayFrameForces callback in Apply through
        ''' SavedComponentForce, so renumbering a member changes the value the program receives.
        ''' </summary>
        Public Enum eComponentForce
            <cDescription("Axial Force")> AxialForce = 1
            <cDescription("Shear 2-2")> Shear22 = 2
            <cDescription("Shear 3-3")> Shear33 = 3
            <cDescription("Torsion")> Torsion = 4
            <cDescription("Moment 2-2")> Moment22 = 5
            <cDescription("Moment 3-3")> Moment33 = 6
        End Enum

        ''' <summary>
        ''' The stress components are numbered 1 to 6. Apply passes them through
        ''' SavedComponentStress even when a force display is chosen, so the component stress value
        ''' is always sent along with the force component.
        ''' </summary>
        Public Enum eComponentStress
            <cDescription("S11")> S11 = 1
            <cDescription("S12")> S12 = 2
            <cDescription("S13")> S13 = 3
            <cDescription("SMax")> SMax = 4
            <cDescription("SMin")> SMin = 5
            <cDescription("SVM")> SVM = 6
        End Enum

        ''' <summary>
        ''' No explicit values are given, so the members are numbered by position from StressMax = 0
        ''' to Point16 = 19. Apply turns the saved description back into this integer, so reordering
        ''' or inserting members changes the stress point sent to the program and must be mirrored
        ''' in the list built in DoNewActions.
        ''' </summary>
        Public Enum eStressPoint
            <cDescription("Stress Max")> StressMax
            <cDescription("Stress Min")> StressMin
            <cDescription("Stress Max/Min")> StressMaxMin
            <cDescription("Point 0")> Point0
            <cDescription("Point 1")> Point1
            <cDescription("Point 2")> Point2
            <cDescription("Point 3")> Point3
            <cDescription("Point 4")> Point4
            <cDescription("Point 5")> Point5
            <cDescription("Point 6")> Point6
            <cDescription("Point 7")> Point7
            <cDescription("Point 8")> Point8
            <cDescription("Point 9")> Point9
            <cDescription("Point 10")> Point10
            <cDescription("Point 11")> Point11
            <cDescription("Point 12")> Point12
            <cDescription("Point 13")> Point13
            <cDescription("Point 14")> Point14
            <cDescription("Point 15")> Point15
            <cDescription("Point 16")> Point16
        End Enum

        ''' <summary>
        ''' Works with eDisplayType. A force display always draws a diagram, and S11Contour only
        ''' produces a contour when the display type is Stress (see DiagramIsShown and
        ''' StressContourIsShown).
        ''' </summary>
        Public Enum ePlotType
            <cDescription("Diagram")> Diagram = 1
            <cDescription("S11 Contour")> S11Contour = 2
        End Enum

        ''' <summary>
        ''' Auto or User diagram scaling. ScalingTypeAutoSelected and ScalingTypeUserSelected are
        ''' derived from this value.
        ''' </summary>
        Public Enum eScalingType
            <cDescription("Auto")> Auto = 1
            <cDescription("User")> User = 2
        End Enum

        ''' <summary>
        ''' Chooses between the Fill Diagram and Show Values options. The value goes to the program
        ''' unchanged through SavedDiagramOption in Apply.
        ''' </summary>
        Public Enum eDiagramOption
            <cDescription("Fill Diagram")> FillDiagram = 1
            <cDescription("Show Values")> ShowValues = 2
        End Enum

        ''' <summary>
        ''' On Apply, User becomes a Boolean AutoContourRange, and a User range whose minimum and
        ''' maximum are both 0 is turned back into Auto.
        ''' </summary>
        Public Enum eContourRangeType
            <cDescription("Auto")> Auto = 1
            <cDescription("User")> User = 2
        End Enum

#End Region

#Region "Shared Data - Model Inputs"


#End Region

#Region "Private Work types"
        ''' <summary>
        ''' A per-instance list that only DoNewActions fills. Outside code sees it only through
        ''' StressPointNameList, which returns a copy, so this list's contents and order cannot be
        ''' changed from the view.
        ''' </summary>
        Private _StressPointNameList As New List(Of String)

#End Region

#Region "Shared Data as Outputs"

#End Region

#Region "Saved Shared Data - Form Inputs"

        ''' <summary>
        ''' These Shared fields belong to the class, not to a form instance, so the values last
        ''' applied by any instance are what the next instance starts from. An empty name means no
        ''' case or combo is chosen, and Apply then skips the display callback.
        ''' </summary>
        Protected Shared SavedSelectedCaseComboName As String = "" 'No case or combo selected
        Protected Shared SavedSteadyStateType As ViewModelBaseDisplayWithCaseComboSelection.eSteadyStateType = ViewModelBaseDisplayWithCaseComboSelection.eSteadyStateType.Magnitude
        ''' <summary>
        ''' The phase angle and the step, mode, time, frequency and RMS values are not copied into
        ''' fields by DoNewActions. The base reads them through the GetSaved... overrides further
        ''' down.
        ''' </summary>
        Protected Shared SavedPhaseAngle As Double = 0.0#
        ''' <summary>
        ''' Steps is the starting multi-value type. Apply only looks up a case-specific step value
        ''' when this is Steps; any other value sends step 1.
        ''' </summary>
        Protected Shared SavedMultiValueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType = ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType.Steps
        Protected Shared SavedStepNumber As Integer = 1
        Protected Shared SavedModeNumber As Integer = 1
        Protected Shared SavedTimeStep As Double = 0.0#
        Protected Shared SavedFrequency As Double = 0.0#
        Protected Shared SavedRMS As Double = 0.0#

        ''' <summary>
        ''' This form's own saved inputs. Their starting values (Force, AxialForce, S11, StressMax,
        ''' Diagram, Auto with factor 1.0, FillDiagram, Auto range 0 to 0) are the same ones
        ''' ResetFormToDefaultValues writes, so the two places must be changed together.
        ''' </summary>
        Private Shared SavedDisplayType As eDisplayType = eDisplayType.Force
        Private Shared SavedComponentForce As eComponentForce = eComponentForce.AxialForce
        Private Shared SavedComponentStress As eComponentStress = eComponentStress.S11
        ''' <summary>
        ''' The stress point is stored as its description text, not as the enum. Both this field and
        ''' _SelectedStressPointName hold strings that Apply converts back to eStressPoint.
        ''' </summary>
        Private Shared SavedSelectedStressPointName As String = cEnumTypeConverter.GetEnumDescription(eStressPoint.StressMax, False)
        Private Shared SavedPlotType As ePlotType = ePlotType.Diagram
        Private Shared SavedScalingType As eScalingType = eScalingType.Auto
        Private Shared SavedScaleFactor As Double = 1.0#
        Private Shared SavedDiagramOption As eDiagramOption = eDiagramOption.FillDiagram
        Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
        ''' <summary>
        ''' A contour minimum and maximum of 0 and 0 count as no user range: Apply switches a User
        ''' range with these values to Auto.
        ''' </summary>
        Private Shared SavedContourMin As Double = 0.0#
        Private Shared SavedContourMax As Double = 0.0#

#End Region

#Region "Form Input Properties"

        ''' <summary>
        ''' Resets and DoNewActions write this and the other backing fields directly, which raises
        ''' no notifications. Code that does so must call OnPropertyChangedForReset, or raise the
        ''' events itself, before the view shows the new value.
        ''' </summary>
        Private _DisplayType As eDisplayType

        Private _ComponentForce As eComponentForce

        Private _ComponentStress As eComponentStress

        Private _SelectedStressPointName As String

        Private _PlotType As ePlotType

        Private _ScalingType As eScalingType

        Private _DiagramOption As eDiagramOption

        Private _ContourRangeType As eContourRangeType

        ''' <summary>
        ''' These cValueDouble fields are objects whose Value holds the number. SaveSharedData, both
        ''' resets and UnitsWereChanged read or write .Value, so each field must already hold an
        ''' object before any of them runs.
        ''' </summary>
        Private _ScaleFactor As cValueDouble

        Private _ContourMin As cValueDouble

        Private _ContourMax As cValueDouble

        ''' <summary>
        ''' Raises events for the property itself and for every property whose getter reads
        ''' _DisplayType: the two radio flags, DiagramIsShown, StressContourIsShown and
        ''' ComponentStressIsVisible. A new property derived from the display type needs a
        ''' notification here and in both radio setters. No equality check is made, so setting the
        ''' same value still fires all six.
        ''' </summary>
        Public Property DisplayType() As eDisplayType
            Get
                Return Me._DisplayType
            End Get
            Set(ByVal value As eDisplayType)
                Me._DisplayType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeStressSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeForceSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' A radio-button style flag. The setter never reads value, so any assignment, True or
        ''' False, selects Force and raises the same six notifications as the DisplayType setter.
        ''' </summary>
        Public Property DisplayTypeForceSelected() As Boolean
            Get
                Return (_DisplayType = eDisplayType.Force)
            End Get
            Set(ByVal value As Boolean)
                Me._DisplayType = eDisplayType.Force
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeStressSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeForceSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' The Stress counterpart of DisplayTypeForceSelected: any assignment selects Stress,
        ''' whatever value is passed.
        ''' </summary>
        Public Property DisplayTypeStressSelected() As Boolean
            Get
                Return (_DisplayType = eDisplayType.Stress)
            End Get
            Set(ByVal value As Boolean)
                Me._DisplayType = eDisplayType.Stress
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeStressSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeForceSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' True only for Stress together with Diagram. Force with any plot type reads False, and so
        ''' does Stress with S11Contour.
        ''' </summary>
        Public ReadOnly Property ComponentStressIsVisible() As Boolean
            Get
                Return (_DisplayType = eDisplayType.Stress) AndAlso (_PlotType = ePlotType.Diagram)
            End Get
        End Property

        ''' <summary>
        ''' Only this property is re-raised, because no derived property reads _ComponentForce.
        ''' </summary>
        Public Property ComponentForce() As eComponentForce
            Get
                Return Me._ComponentForce
            End Get
            Set(ByVal value As eComponentForce)
                Me._ComponentForce = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentForce))
            End Set
        End Property

        ''' <summary>
        ''' Like ComponentForce, this raises only its own notification. ComponentStressIsVisible
        ''' depends on display and plot type, not on this value.
        ''' </summary>
        Public Property ComponentStress() As eComponentStress
            Get
                Return Me._ComponentStress
            End Get
            Set(ByVal value As eComponentStress)
                Me._ComponentStress = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStress))
            End Set
        End Property

        ''' <summary>
        ''' The loop copies entries in index order, so the copy keeps the enum order that
        ''' DoNewActions set up. Each read returns a new list object.
        ''' </summary>
        Public ReadOnly Property StressPointNameList() As List(Of String)
            Get
                Dim ReturnValue As New List(Of String)
                For idx As Integer = 0 To _StressPointNameList.Count - 1
                    Dim OneStressPointName As String = _StressPointNameList(idx)
                    ReturnValue.Add(OneStressPointName)
                Next
                'even thought the values dont change from one call to the next, you still need to return the list and not a reference to a shared value
                Return ReturnValue
            End Get
        End Property

        ''' <summary>
        ''' Must hold one of the descriptions in StressPointNameList. SaveSharedData copies it
        ''' unchanged, and Apply converts it back to an eStressPoint by description.
        ''' </summary>
        Public Property SelectedStressPointName() As String
            Get
                Return Me._SelectedStressPointName
            End Get
            Set(ByVal value As String)
                Me._SelectedStressPointName = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SelectedStressPointName))
            End Set
        End Property

        ''' <summary>
        ''' Like DisplayType, this re-raises every property whose getter reads _PlotType: the two
        ''' plot radio flags, both "is shown" flags and ComponentStressIsVisible.
        ''' </summary>
        Public Property PlotType() As ePlotType
            Get
                Return Me._PlotType
            End Get
            Set(ByVal value As ePlotType)
                Me._PlotType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeDiagramSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeContourSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores value and always selects Diagram, raising the same notifications as
        ''' the PlotType setter.
        ''' </summary>
        Public Property PlotTypeDiagramSelected() As Boolean
            Get
                Return (_PlotType = ePlotType.Diagram)
            End Get
            Set(ByVal value As Boolean)
                Me._PlotType = ePlotType.Diagram
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeDiagramSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeContourSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores value and always selects S11Contour, raising the same notifications
        ''' as the PlotType setter.
        ''' </summary>
        Public Property PlotTypeContourSelected() As Boolean
            Get
                Return (_PlotType = ePlotType.S11Contour)
            End Get
            Set(ByVal value As Boolean)
                Me._PlotType = ePlotType.S11Contour
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeDiagramSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeContourSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            End Set
        End Property

        ''' <summary>
        ''' Force always shows a diagram, whatever the plot type; Stress shows one only with the
        ''' Diagram plot type. For example, Force with S11Contour gives True, and Stress with
        ''' S11Contour gives False while StressContourIsShown gives True. For Force or Stress,
        ''' exactly one of these two properties is True.
        ''' </summary>
        Public ReadOnly Property DiagramIsShown() As Boolean
            Get
                Dim ReturnValue As Boolean = False
                If _DisplayType = eDisplayType.Force Then ReturnValue = True
                If (_DisplayType = eDisplayType.Stress) AndAlso (_PlotType = ePlotType.Diagram) Then ReturnValue = True
                Return ReturnValue
            End Get
        End Property

        ''' <summary>
        ''' True in a single case: Stress with S11Contour. Force with S11Contour still reads False,
        ''' because DiagramIsShown takes that case.
        ''' </summary>
        Public ReadOnly Property StressContourIsShown() As Boolean
            Get
                Dim ReturnValue As Boolean = False
                If (_DisplayType = eDisplayType.Stress) AndAlso (_PlotType = ePlotType.S11Contour) Then ReturnValue = True
                Return ReturnValue
            End Get
        End Property

        ''' <summary>
        ''' The two selected flags below have no setters, so a change in scaling type must come
        ''' through this property for all three notifications to fire.
        ''' </summary>
        Public Property ScalingType() As eScalingType
            Get
                Return Me._ScalingType
            End Get
            Set(ByVal value As eScalingType)
                Me._ScalingType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingTypeAutoSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingTypeUserSelected))
            End Set
        End Property

        ''' <summary>
        ''' Read-only and derived from _ScalingType. It is refreshed only by the ScalingType setter
        ''' and by OnPropertyChangedForReset.
        ''' </summary>
        Public ReadOnly Property ScalingTypeAutoSelected() As Boolean
            Get
                Return (_ScalingType = eScalingType.Auto)
            End Get
        End Property

        Public ReadOnly Property ScalingTypeUserSelected() As Boolean
            Get
                Return (_ScalingType = eScalingType.User)
            End Get
        End Property

        ''' <summary>
        ''' The attributes give the text box a display unit category, the TextBoxUnitConverter and
        ''' two validation rules. UnitsWereChanged raises this property again and reassigns its
        ''' Value after a unit change, and SetTextBox pairs it with SavedScaleFactor.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.AxialSpringElasticPropertyPerLength)> _
         <MultiValueConverter(GetType(TextBoxUnitConverter))> _
         <Validation(GetType(ValueMustBeInput_ValidationRule), _
            GetType(ValueMustPassCheckNum_ValidationRule))> _
         Public Property ScaleFactor() As cValueDouble
            Get
                Return Me._ScaleFactor
            End Get
            Set(ByVal value As cValueDouble)
                Me._ScaleFactor = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScaleFactor))
            End Set
        End Property

        ''' <summary>
        ''' Raises only its own notification; no other property reads _DiagramOption.
        ''' </summary>
        Public Property DiagramOption() As eDiagramOption
            Get
                Return Me._DiagramOption
            End Get
            Set(ByVal value As eDiagramOption)
                Me._DiagramOption = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramOption))
            End Set
        End Property

        ''' <summary>
        ''' Also raises the Auto and User flags, which are read-only and read _ContourRangeType.
        ''' Apply sets this property, not the field, when it turns an empty user range back to Auto,
        ''' so the view sees that change.
        ''' </summary>
        Public Property ContourRangeType() As eContourRangeType
            Get
                Return Me._ContourRangeType
            End Get
            Set(ByVal value As eContourRangeType)
                Me._ContourRangeType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeTypeAutoSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeTypeUserSelected))
            End Set
        End Property

        Public ReadOnly Property ContourRangeTypeAutoSelected() As Boolean
            Get
                Return (_ContourRangeType = eContourRangeType.Auto)
            End Get
        End Property

        Public ReadOnly Property ContourRangeTypeUserSelected() As Boolean
            Get
                Return (_ContourRangeType = eContourRangeType.User)
            End Get
        End Property

        ''' <summary>
        ''' ContourMin and ContourMax share the PreStress unit category and the same validation
        ''' rules. Their 0 and 0 pair has a special meaning in Apply.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.PreStress)> _
        <MultiValueConverter(GetType(TextBoxUnitConverter))> _
         <Validation(GetType(ValueMustBeInput_ValidationRule), _
            GetType(ValueMustPassCheckNum_ValidationRule))> _
        Public Property ContourMin() As cValueDouble
            Get
                Return Me._ContourMin
            End Get
            Set(ByVal value As cValueDouble)
                Me._ContourMin = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMin))
            End Set
        End Property

        ''' <summary>
        ''' The upper bound of the user contour range. It is handled like ContourMin in
        ''' UnitsWereChanged, SetTextBox and both resets.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.PreStress)> _
         <MultiValueConverter(GetType(TextBoxUnitConverter))> _
         <Validation(GetType(ValueMustBeInput_ValidationRule), _
            GetType(ValueMustPassCheckNum_ValidationRule))> _
         Public Property ContourMax() As cValueDouble
            Get
                Return Me._ContourMax
            End Get
            Set(ByVal value As cValueDouble)
                Me._ContourMax = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMax))
            End Set
        End Property

#End Region

#Region "Commands"

        ''' <summary>
        ''' Each read creates a new DelegateCommand that wraps ResetFormToDefaultValues.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf Me.ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' Returns the subclass below instead of a plain DelegateCommand, so the command's
        ''' CanExecute answer comes from that override.
        ''' </summary>
        Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
            Get
                Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf Me.ResetFormToCurrentWindowSettings)
            End Get
        End Property

        ''' <summary>
        ''' A DelegateCommand whose CanExecute returns True for any parameter, so the bound control
        ''' is never disabled by this command.
        ''' </summary>
        Public Class ResetFormToCurrentWindowSettingsCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return True
            End Function

        End Class

#End Region

#Region "Text Properties"

        ''' <summary>
        ''' Overrides the base key string. Every txt property below passes fixed English text to
        ''' GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "DisplayFrameForcesStresses"
            End Get
        End Property

        ''' <summary>
        ''' The txt properties are read-only, hold no state and raise no notifications. Each call
        ''' asks GetTranslation for its text again.
        ''' </summary>
        Public ReadOnly Property txtDisplayFrameForcesStresses() As String
            Get
                Return GetTranslation("Display Frame Forces/Stresses")
            End Get
        End Property

        ''' <summary>
        ''' This group of labels (display type, force and stress) pairs with the
        ''' DisplayTypeForceSelected and DisplayTypeStressSelected flags.
        ''' </summary>
        Public ReadOnly Property txtDisplayType() As String
            Get
                Return GetTranslation("Display Type")
            End Get
        End Property
        Public ReadOnly Property txtForce() As String
            Get
                Return GetTranslation("Force")
            End Get
        End Property
        Public ReadOnly Property txtStress() As String
            Get
                Return GetTranslation("Stress")
            End Get
        End Property
        Public ReadOnly Property txtComponent() As String
            Get
                Return GetTranslation("Component")
            End Get
        End Property
        ''' <summary>
        ''' The force labels use the same English text as the cDescription values on
        ''' eComponentForce, for example "Shear 2-2".
        ''' </summary>
        Public ReadOnly Property txtAxialForce() As String
            Get
                Return GetTranslation("Axial Force")
            End Get
        End Property
        Public ReadOnly Property txtShear22() As String
            Get
                Return GetTranslation("Shear 2-2")
            End Get
        End Property
        Public ReadOnly Property txtShear33() As String
            Get
                Return GetTranslation("Shear 3-3")
            End Get
        End Property
        Public ReadOnly Property txtTorsion() As String
            Get
                Return GetTranslation("Torsion")
            End Get
        End Property
        Public ReadOnly Property txtMoment22() As String
            Get
                Return GetTranslation("Moment 2-2")
            End Get
        End Property
        Public ReadOnly Property txtMoment33() As String
            Get
                Return GetTranslation("Moment 3-3")
            End Get
        End Property
        ''' <summary>
        ''' The stress labels match the cDescription texts of eComponentStress one for one.
        ''' </summary>
        Public ReadOnly Property txtS11() As String
            Get
                Return GetTranslation("S11")
            End Get
        End Property
        Public ReadOnly Property txtS12() As String
            Get
                Return GetTranslation("S12")
            End Get
        End Property
        Public ReadOnly Property txtS13() As String
            Get
                Return GetTranslation("S13")
            End Get
        End Property
        Public ReadOnly Property txtSMax() As String
            Get
                Return GetTranslation("SMax")
            End Get
        End Property
        Public ReadOnly Property txtSMin() As String
            Get
                Return GetTranslation("SMin")
            End Get
        End Property
        Public ReadOnly Property txtSVM() As String
            Get
                Return GetTranslation("SVM")
            End Get
        End Property
        ''' <summary>
        ''' Unlike the eStressPoint descriptions ("Stress Max"), these three headings use the longer
        ''' texts "Stress Maximum", "Stress Minimum" and "Stress Maximum/Minimum".
        ''' </summary>
        Public ReadOnly Property txtStressPoint() As String
            Get
                Return GetTranslation("Stress Point")
            End Get
        End Property
        Public ReadOnly Property txtStressMaximum() As String
            Get
                Return GetTranslation("Stress Maximum")
            End Get
        End Property
        Public ReadOnly Property txtStressMinimum() As String
            Get
                Return GetTranslation("Stress Minimum")
            End Get
        End Property
        Public ReadOnly Property txtStressMaximumMinimum() As String
            Get
                Return GetTranslation("Stress Maximum/Minimum")
            End Get
        End Property
        ''' <summary>
        ''' The point labels have the same wording as the eStressPoint descriptions, such as "Point
        ''' 0".
        ''' </summary>
        Public ReadOnly Property txtPoint0() As String
            Get
                Return GetTranslation("Point 0")
            End Get
        End Property
        Public ReadOnly Property txtPoint1() As String
            Get
                Return GetTranslation("Point 1")
            End Get
        End Property
        Public ReadOnly Property txtPoint2() As String
            Get
                Return GetTranslation("Point 2")
            End Get
        End Property
        Public ReadOnly Property txtPoint3() As String
            Get
                Return GetTranslation("Point 3")
            End Get
        End Property
        Public ReadOnly Property txtPoint4() As String
            Get
                Return GetTranslation("Point 4")
            End Get
        End Property
        Public ReadOnly Property txtPoint5() As String
            Get
                Return GetTranslation("Point 5")
            End Get
        End Property
        Public ReadOnly Property txtPoint6() As String
            Get
                Return GetTranslation("Point 6")
            End Get
        End Property
        Public ReadOnly Property txtPoint7() As String
            Get
                Return GetTranslation("Point 7")
            End Get
        End Property
        Public ReadOnly Property txtPoint8() As String
            Get
                Return GetTranslation("Point 8")
            End Get
        End Property
        ''' <summary>
        ''' Plot type, scaling and diagram option labels, grouped in the same order as the related
        ''' enums.
        ''' </summary>
        Public ReadOnly Property txtPlotType() As String
            Get
                Return GetTranslation("Plot Type")
            End Get
        End Property
        Public ReadOnly Property txtDiagram() As String
            Get
                Return GetTranslation("Diagram")
            End Get
        End Property
        Public ReadOnly Property txtS11Contour() As String
            Get
                Return GetTranslation("S11 Contour")
            End Get
        End Property
        Public ReadOnly Property txtScalingforDiagram() As String
            Get
                Return GetTranslation("Scaling for Diagram")
            End Get
        End Property
        Public ReadOnly Property txtAutomatic() As String
            Get
                Return GetTranslation("Automatic")
            End Get
        End Property
        Public ReadOnly Property txtUserDefined() As String
            Get
                Return GetTranslation("User Defined")
            End Get
        End Property
        Public ReadOnly Property txtOptionsforDiagram() As String
            Get
                Return GetTranslation("Options for Diagram")
            End Get
        End Property
        Public ReadOnly Property txtFillDiagram() As String
            Get
                Return GetTranslation("Fill Diagram")
            End Get
        End Property
        Public ReadOnly Property txtShowValues() As String
            Get
                Return GetTranslation("Show Values")
            End Get
        End Property
        ''' <summary>
        ''' Contour range labels, used with ContourRangeType and the ContourMin and ContourMax
        ''' inputs.
        ''' </summary>
        Public ReadOnly Property txtContourRange() As String
            Get
                Return GetTranslation("Contour Range")
            End Get
        End Property
        Public ReadOnly Property txtAutomaticContourRange() As String
            Get
                Return GetTranslation("Automatic Contour Range")
            End Get
        End Property
        Public ReadOnly Property txtUserDefinedContourRange() As String
            Get
                Return GetTranslation("User Defined Contour Range")
            End Get
        End Property
        Public ReadOnly Property txtMinimumValueforUserContourRange() As String
            Get
                Return GetTranslation("Minimum Value for User Contour Range")
            End Get
        End Property
        Public ReadOnly Property txtMaximumValueforUserContourRange() As String
            Get
                Return GetTranslation("Maximum Value for User Contour Range")
            End Get
        End Property

#End Region

#Region "HelpTopic Properties"

        ''' <summary>
        ''' Fixed help topic values returned to the base class for this form.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.DisplayForcesStresses
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.DisplayFrameForcesandStresses
            End Get
        End Property

#End Region


#Region "Validation"

        ''' <summary>
        ''' Returns False to the base class's query about envelope maximum and minimum entries for
        ''' this form.
        ''' </summary>
        Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The Shared saved fields belong to this class, so these overrides are how the base reads
        ''' the saved case or combo name and the step-related values.
        ''' </summary>
        Protected Overrides Function GetSavedSelectedCaseComboName() As String
            Return SavedSelectedCaseComboName
        End Function
        Protected Overrides Function GetSavedPhaseAngle() As Double
            Return SavedPhaseAngle
        End Function
        Protected Overrides Function GetSavedStepNumber() As Integer
            Return SavedStepNumber
        End Function
        Protected Overrides Function GetSavedModeNumber() As Integer
            Return SavedModeNumber
        End Function
        Protected Overrides Function GetSavedTimeStep() As Double
            Return SavedTimeStep
        End Function
        Protected Overrides Function GetSavedFrequency() As Double
            Return SavedFrequency
        End Function
        Protected Overrides Function GetSavedRMS() As Double
            Return SavedRMS
        End Function

        ''' <summary>
        ''' Calls back to the program and changes CurrentPWDataIsForForm only when the answer
        ''' differs. The assignment goes through the property, so its setter logic runs only on a
        ''' real change.
        ''' </summary>
        Protected Overrides Sub CheckCurrentPWDataIsForForm()
            'Call back to program to see if currentPWdatawork is for this form
            Dim NewValue As Boolean = CallBackDefinitions.IsCurrentDisplayFrameForces.Invoke()
            If NewValue <> _CurrentPWDataIsForForm Then
                Me.CurrentPWDataIsForForm = NewValue
            End If
        End Sub

#End Region

#Region "Protected Overrides Sub - Apply Changes"

        ''' <summary>
        ''' Nothing is saved unless there is no view yet or ValidateView passes. After
        ''' SaveSharedData, every value used comes from the Shared saved fields, so what is
        ''' displayed always matches what was just stored. The DisplayFrameForces callback runs only
        ''' if a case or combo name is saved and GetCaseOrCombo finds it.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

            ' OrElse short-circuits, so ValidateView is never called with a Nothing view.
            If (Me._View Is Nothing) OrElse ValidateView(_View) Then
                ' Runs before SaveSharedData, so any change CheckStepNumber makes to the step
                ' fields is what gets saved and used below.
                CheckStepNumber()
                SaveSharedData()

                ' An empty or Nothing name means no case or combo is chosen. The values are still
                ' saved, but nothing is displayed and CheckCurrentPWDataIsForForm is not called.
                If SavedSelectedCaseComboName IsNot Nothing AndAlso SavedSelectedCaseComboName <> "" Then
                    'Call back using the shared data
                    '-----------------------------------------------------
                    Dim UsePhaseAngle As Boolean = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)
                    ' Stays 1 when the multi-value type is not Steps, when the case type matches
                    ' none of the branches below, or when a combo is not multistep. For example,
                    ' an Envelopes choice always sends step 1.
                    Dim UseStep As Integer = 1
                    Dim ItemIndex As Integer, ItemType As Integer
                    ' GetCaseOrCombo returns the item's index and type through ByRef arguments. If
                    ' it returns False, the display callback is skipped.
                    If CallBackDefinitions.GetCaseOrCombo.Invoke(SavedSelectedCaseComboName, ItemIndex, ItemType) Then
                        If SavedMultiValueType = eMultiValueType.Steps Then
                            ' ItemType 0 selects SAPData.AnalysisCase; any other type is looked up
                            ' as SAPData.Combo with the same index.
                            If ItemType = 0 Then
                                'its a case
                                '----------------------------------------------
                                Select Case SAPData.AnalysisCase(ItemIndex).casetype
                                    ' For static, buckling and multistep cases the saved step
                                    ' number is used as given.
                                    Case eLoadCaseType.LINEAR_STATIC,
                                        eLoadCaseType.NONLINEAR_STATIC,
                                        eLoadCaseType.NONLINEAR_STATIC_MULTISTEP_OBSOLETE,
                                        eLoadCaseType.BUCKLING,
                                        eLoadCaseType.HYPERDYNAMIC_MULTISTEP,
                                        eLoadCaseType.HYPERSTATIC_MULTISTEP,
                                        eLoadCaseType.LINEAR_STATIC_MULTISTEP,
                                        eLoadCaseType.NONLINEAR_STATIC_MULTISTEP
                                        UseStep = SavedStepNumber

                                    ' For eigen cases the saved mode number is sent as the step,
                                    ' so mode 3 sends step 3.
                                    Case eLoadCaseType.LINEAR_EIGEN,
                                        eLoadCaseType.NONLINEAR_EIGEN
                                        UseStep = SavedModeNumber

                                    ' Time-history cases store a time, not a step.
                                    ' ConvertCaseXToStepNumber turns SavedTimeStep into the step
                                    ' number for this case.
                                    Case eLoadCaseType.HYPERDYNAMIC,
                                         eLoadCaseType.HYPERSTATIC,
                                         eLoadCaseType.NONLINEAR_DIRECT_INTEGRATION_TIME_HISTORY,
                                         eLoadCaseType.LINEAR_DIRECT_INTEGRATION_TIME_HISTORY
                                        UseStep = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ItemType, ItemIndex, SavedTimeStep)

                                    ' Steady-state cases store a frequency, which is converted to
                                    ' a step number the same way.
                                    Case eLoadCaseType.STEADY_STATE
                                        UseStep = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ItemType, ItemIndex, SavedFrequency)

                                    ' Power spectral density cases store an RMS value, which is
                                    ' converted to a step number the same way.
                                    Case eLoadCaseType.POWERSPECTRALDENSITY
                                        UseStep = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ItemType, ItemIndex, SavedRMS)
                                End Select
                            ElseIf SAPData.Combo(ItemIndex).multiStep Then
                                'its a combo but only use SavedStepNumber if a Multistep Nonlinear Static Analysis combo
                                UseStep = SavedStepNumber
                            End If
                        End If

                        ' Turns the saved description back into the enum's integer, for example
                        ' "Point 0" gives 3. The saved text must therefore be one of the
                        ' descriptions listed in eStressPoint.
                        Dim StressPoint As eStressPoint = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eStressPoint), SavedSelectedStressPointName, False), eStressPoint)
                        ' A user range with both bounds at 0 is taken as unset. Setting the
                        ' property notifies the view that the form is now Auto, and the saved copy
                        ' is brought into line. For example, choosing User but leaving 0 and 0
                        ' displays an automatic range.
                        If _ContourRangeType = eContourRangeType.User Then
                            If SavedContourMin = 0 And SavedContourMax = 0 Then
                                ContourRangeType = eContourRangeType.Auto
                                SavedContourRangeType = _ContourRangeType
                            End If
                        End If

                        ' Computed after the possible switch above, so an empty user range is sent
                        ' as True.
                        Dim AutoContourRange As Boolean = (_ContourRangeType = eContourRangeType.Auto)
                        ' All display inputs come from the Shared saved fields, except the contour
                        ' flag, which was derived from the possibly corrected field just above.
                        CallBackDefinitions.DisplayFrameForces.Invoke(SavedSelectedCaseComboName, UsePhaseAngle, SavedPhaseAngle, SavedMultiValueType, UseStep, SavedDisplayType, SavedComponentForce, SavedComponentStress, StressPoint, SavedPlotType, SavedScalingType, SavedScaleFactor, SavedDiagramOption, AutoContourRange, SavedContourMin, SavedContourMax)

                        'Call back to program to see if currentPWdatawork is for this form
                        CheckCurrentPWDataIsForForm()

                    End If
                End If
            End If

        End Sub

#End Region

#Region "Protected Overrides Sub - SaveSharedData"

        ''' <summary>
        ''' Copies every form input, the base's case and step inputs and this form's own inputs,
        ''' into the Shared saved fields. Each cValueDouble is read through .Value, so those objects
        ''' must exist.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            'Set saved values to current values
            '-------------------------------------------

            'copy the Form Input values to the shared data
            'code that you would put in if overriding Apply method
            SavedSelectedCaseComboName = _SelectedCaseComboName
            SavedSteadyStateType = _SteadyStateType
            SavedPhaseAngle = Me.PhaseAngle.Value
            ' Read through the property, as the trailing note explains, unlike the other base
            ' inputs, which come from fields.
            SavedMultiValueType = Me.MultiValueType 'use property as form may not be loaded yet so setting private variable does not rearrante screen items
            SavedStepNumber = _StepNumber.Value
            SavedModeNumber = _ModeNumber.Value
            SavedTimeStep = _TimeStep.Value
            SavedFrequency = _Frequency.Value
            SavedRMS = _RMS.Value

            ' This form's own inputs, saved in the same order as they are declared among the
            ' Shared fields.
            SavedDisplayType = _DisplayType
            SavedComponentForce = _ComponentForce
            SavedComponentStress = _ComponentStress
            SavedSelectedStressPointName = _SelectedStressPointName
            SavedPlotType = _PlotType
            SavedScalingType = _ScalingType
            SavedScaleFactor = _ScaleFactor.Value
            SavedDiagramOption = _DiagramOption
            SavedContourRangeType = _ContourRangeType
            SavedContourMin = _ContourMin.Value
            SavedContourMax = _ContourMax.Value

        End Sub

#End Region

#Region "Update Buttons"

        ''' <summary>
        ''' RaiseCanExecuteChanged makes the Apply button check CanExecute again. The property event
        ''' uses the literal name "ApplyCommand", which must be kept in step if that property is
        ''' renamed.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            'update the apply button based upon current data
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged("ApplyCommand")
        End Sub
        ''' <summary>
        ''' The same two-step refresh for the OK command; the literal "OKCommand" must match that
        ''' property's name.
        ''' </summary>
        Protected Overrides Sub UpdateOK()
            'update the OK button based upon current data
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged("OKCommand")
        End Sub

#End Region

#Region "UnitsWereChanged"

        ''' <summary>
        ''' Raises the six unit-bearing properties first, so the view reads them in the new units.
        ''' It then writes each Value back to itself.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PhaseAngle))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.TimeStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.Frequency))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScaleFactor))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMin))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMax))

            'reset value for new settings - call setter instead of setting private property
            Me.PhaseAngle.Value = Me.PhaseAngle.Value
            Me.TimeStep.Value = Me.TimeStep.Value
            Me.Frequency.Value = Me.Frequency.Value
            Me.ScaleFactor.Value = Me.ScaleFactor.Value
            Me.ContourMin.Value = Me.ContourMin.Value
            Me.ContourMax.Value = Me.ContourMax.Value

        End Sub

#End Region

#Region "ResetToDefaultValues"

        ''' <summary>
        ''' Resets the form to defaults without touching the saved values except the case name,
        ''' which is blanked only for the list refresh and then restored. The defaults therefore
        ''' take effect only when Apply or OK saves them.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            'Save the current case combo name
            Dim OriginalSelectedCaseComboName As String = SavedSelectedCaseComboName
            'Skip Saving Shared Data when new case combo name selected
            SavedSelectedCaseComboName = ""
            'Update the list of names and select the first name
            UpdateCaseComboNameList("")
            'Restore saved name
            SavedSelectedCaseComboName = OriginalSelectedCaseComboName

            'Set form values to default then put all shared data from form
            _SteadyStateType = eSteadyStateType.Magnitude
            ' The base's cValueDouble fields keep their objects and only their numbers are reset,
            ' so any bindings held to those objects stay valid.
            _PhaseAngle.Value = 0.0#
            _MultiValueType = eMultiValueType.Steps
            _StepNumber.Value = 1
            _ModeNumber.Value = 1
            _TimeStep.Value = 0.0#
            _Frequency.Value = 0.0#
            _RMS.Value = 0.0#

            ' These defaults must match the starting values of the matching Saved fields, so that
            ' a reset form equals a fresh one.
            _DisplayType = eDisplayType.Force
            _ComponentForce = eComponentForce.AxialForce
            _ComponentStress = eComponentStress.S11
            _SelectedStressPointName = cEnumTypeConverter.GetEnumDescription(eStressPoint.StressMax, False)
            _PlotType = ePlotType.Diagram
            _ScalingType = eScalingType.Auto
            _ScaleFactor.Value = 1.0#
            _DiagramOption = eDiagramOption.FillDiagram
            _ContourRangeType = eContourRangeType.Auto
            _ContourMin.Value = 0.0#
            _ContourMax.Value = 0.0#

            ' Every field above was written directly, so this single call raises all the
            ' notifications the setters would otherwise have raised.
            OnPropertyChangedForReset()

        End Sub

#End Region

#Region "Reset to Current Window Settings"

        ''' <summary>
        ''' The locals here share names with this class's properties (PhaseAngle, DisplayType,
        ''' PlotType and others) and shadow them for the whole method, so those names refer to the
        ''' callback's values, not to the view model.
        ''' </summary>
        Private Sub ResetFormToCurrentWindowSettings()
            Dim CurrentCaseComboName As String = ""
            Dim steadyState As Boolean
            Dim PhaseAngle As Double
            Dim MultiValueType As eMultiValueType
            Dim StepNumber As Integer

            Dim DisplayType As eDisplayType
            Dim ComponentForce As eComponentForce
            Dim ComponentStress As eComponentStress
            Dim StressPoint As eStressPoint
            Dim PlotType As ePlotType
            Dim ScalingType As eScalingType
            Dim ScaleFactor As Double
            Dim DiagramOption As eDiagramOption
            Dim AutoContourRange As Boolean
            Dim ContourMin As Double
            Dim ContourMax As Double

            ' The callback fills every local through its arguments, giving the settings of the
            ' current display window. Only the form fields change; the Shared saved values stay as
            ' they were until the next Apply.
            CallBackDefinitions.GetCurrentDisplayFrameForces.Invoke(CurrentCaseComboName, steadyState, PhaseAngle,
                                                                     MultiValueType, StepNumber,
                                                                     DisplayType, ComponentForce, ComponentStress, StressPoint, PlotType,
                                                                     ScalingType, ScaleFactor, DiagramOption, AutoContourRange, ContourMin, ContourMax
                                                                     )

            'copy the current values from AnalysisResults to the form inputs
            '---------------------------------------------------------------------------------
            _SelectedCaseComboName = CurrentCaseComboName
            ' The Boolean is mapped to the enum: True selects PhaseAngle, and False or no answer
            ' leaves Magnitude.
            _SteadyStateType = eSteadyStateType.Magnitude
            If steadyState Then _SteadyStateType = eSteadyStateType.PhaseAngle
            _PhaseAngle.Value = PhaseAngle
            _MultiValueType = MultiValueType
            ' Every step-like value is reset first, and then only the one that fits the case type
            ' receives the window's step. For example, an eigen case reporting step 3 sets the
            ' mode number to 3 and leaves the step number at 1.
            _StepNumber.Value = 1
            _ModeNumber.Value = 1
            _TimeStep.Value = 0.0#
            _Frequency.Value = 0.0#
            _RMS.Value = 0.0#
            'for the current combo/case and step type, set the suitable step number
            Dim ItemIndex As Integer, ItemType As Integer
            ' If the name is not found, all step-like values keep the defaults set just above.
            If CallBackDefinitions.GetCaseOrCombo.Invoke(_SelectedCaseComboName, ItemIndex, ItemType) Then
                If ItemType = 0 Then
                    'its a case
                    '----------------------------------------------
                    Select Case SAPData.AnalysisCase(ItemIndex).casetype
                        Case eLoadCaseType.LINEAR_STATIC,
                            eLoadCaseType.NONLINEAR_STATIC,
                            eLoadCaseType.NONLINEAR_STATIC_MULTISTEP_OBSOLETE,
                            eLoadCaseType.BUCKLING,
                            eLoadCaseType.HYPERDYNAMIC_MULTISTEP,
                            eLoadCaseType.HYPERSTATIC_MULTISTEP,
                            eLoadCaseType.LINEAR_STATIC_MULTISTEP,
                            eLoadCaseType.NONLINEAR_STATIC_MULTISTEP
                            _StepNumber.Value = StepNumber

                        Case eLoadCaseType.LINEAR_EIGEN,
                            eLoadCaseType.NONLINEAR_EIGEN
                            ' For eigen cases the step number the window reported is the mode
                            ' number.
                            _ModeNumber.Value = StepNumber

                        Case eLoadCaseType.HYPERDYNAMIC,
                             eLoadCaseType.HYPERSTATIC,
                             eLoadCaseType.NONLINEAR_DIRECT_INTEGRATION_TIME_HISTORY,
                             eLoadCaseType.LINEAR_DIRECT_INTEGRATION_TIME_HISTORY
                            ' The reverse of Apply's conversion: the window's step number becomes
                            ' a time for time-history cases.
                            _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ItemType, ItemIndex, StepNumber)

                        Case eLoadCaseType.STEADY_STATE
                            ' A steady-state step number becomes a frequency through the same
                            ' conversion callback.
                            _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ItemType, ItemIndex, StepNumber)

                        Case eLoadCaseType.POWERSPECTRALDENSITY
                            ' A power spectral density step number becomes an RMS value the same
                            ' way.
                            _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ItemType, ItemIndex, StepNumber)

                    End Select
                ElseIf SAPData.Combo(ItemIndex).multiStep Then
                    'its a combo but only use SavedStepNumber if a Multistep Nonlinear Static Analysis combo
                    _StepNumber.Value = StepNumber
                End If
            End If

            _DisplayType = DisplayType
            _ComponentForce = ComponentForce
            _ComponentStress = ComponentStress
            ' Stored as description text, the same form as the list entries and the saved value,
            ' so Apply can parse it back.
            _SelectedStressPointName = cEnumTypeConverter.GetEnumDescription(StressPoint, False)
            _PlotType = PlotType
            _ScalingType = ScalingType
            _ScaleFactor.Value = ScaleFactor
            _DiagramOption = DiagramOption
            ' The program reports a Boolean, which becomes the two-value range enum. The bounds
            ' below are copied in both cases.
            If AutoContourRange Then
                _ContourRangeType = eContourRangeType.Auto
            Else
                _ContourRangeType = eContourRangeType.User
            End If
            _ContourMin.Value = ContourMin
            _ContourMax.Value = ContourMax

            ' Needed for the same reason as in the default reset: all fields were written
            ' directly.
            OnPropertyChangedForReset()

        End Sub

#End Region

#Region "OnPropertyChangedForReset"

        ''' <summary>
        ''' Raises a notification for every bound property of the base and of this form, and
        ''' refreshes the commands that depend on them. Both reset methods write fields directly,
        ''' and without this call the view would keep showing the old values.
        ''' </summary>
        Private Sub OnPropertyChangedForReset()

            ' The base's case and combo selection properties come first, then the steady-state
            ' flags.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SelectedCaseComboName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.CaseComboNameList))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.CaseOrComboExists))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.NoCaseOrComboExists))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SelectedCaseComboName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SteadyStateCaseSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SteadyStateMagnitudeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SteadyStatePhaseAngleSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.CaseWithStepLabelSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.CaseWithStepLabelHasEnvelopesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.CaseWithStepLabelHasStepsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsMultivalued))

            ' The multi-value and step kind flags, which decide which step input is relevant.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsEnvelopes))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsStepNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsModeNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsTimeStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsFrequency))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsRMS))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MultiValueType))

            ' These base properties control which step input box is shown, along with its label,
            ' units and up/down buttons.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowStepNumberTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowModeNumberTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowTimeStepTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowFrequencyTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowRMSTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ShowUpDownButton))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StepText))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StepUnitsText))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StepUnitsTextIsVisible))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.GetOneStepLabel))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsNotModalCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.IsNotModalOrBucklingCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MultivaluedGroupBoxEnabled))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MultiValueTypeIsEnvelope))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MultiValueTypeIsSteps))
            ' The move commands get a CanExecute check as well as a property event, because their
            ' enabled state depends on the newly set case and step.
            MoveUpCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MoveUpCommand))
            MoveDownCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.MoveDownCommand))
            ' A base method, called here after all the case, combo and step notifications and
            ' before this form's own properties are raised.
            SetMultiValueTypeWhenNewCaseComboSelected()

            ' This form's properties, including each derived flag, since the resets do not go
            ' through the setters that would normally raise them.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeForceSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DisplayTypeStressSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramIsShown))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.StressContourIsShown))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStress))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.SelectedStressPointName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeDiagramSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.PlotTypeContourSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ComponentStressIsVisible))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScalingTypeUserSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScaleFactor))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.DiagramOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourRangeTypeUserSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMin))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMax))

            ' Handled last, after all inputs are refreshed, so the OK and Apply buttons check
            ' CanExecute against the final form state.
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.OKCommand))
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ApplyCommand))

        End Sub

#End Region

#Region "SetTextBox"

        ''' <summary>
        ''' Returns False for a Nothing text box. VB's Select Case accepts non-constant expressions,
        ''' so the property names produced by cReflectionHelper can be used as case labels; they are
        ''' checked in order until one matches.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False
            Dim ViewModelType As Type = GetType(DisplayFrameForcesStressesViewModel)
            Select Case propertyName
                Case cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScaleFactor)
                    ' In each branch this name equals propertyName, since the case label comes
                    ' from the same lambda. The same text is therefore passed twice to
                    ' SetTextBoxDouble.
                    Dim PropertyNameWIthoutValue As String = cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ScaleFactor)
                    ' Pairs the box with the Shared saved scale factor and this instance's
                    ' cValueDouble. The value is passed as True once the base call finishes.
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, ViewModelType, PropertyNameWIthoutValue, SavedScaleFactor, Me._ScaleFactor)
                    Return True

                Case cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMin)
                    Dim PropertyNameWIthoutValue As String = cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMin)
                    ' The contour bounds follow the same pattern, each paired with its own saved
                    ' value and field.
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, ViewModelType, PropertyNameWIthoutValue, SavedContourMin, Me._ContourMin)
                    Return True
                Case cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMax)
                    Dim PropertyNameWIthoutValue As String = cReflectionHelper.GetPropertyName(Function(obj As DisplayFrameForcesStressesViewModel) obj.ContourMax)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, ViewModelType, PropertyNameWIthoutValue, SavedContourMax, Me._ContourMax)
                    Return True
                ' Every other name is passed to the base, which returns its own result.
                Case Else
                    Return MyBase.SetTextBox(oneTextBox, propertyName)
            End Select

        End Function

#End Region

    End Class
End Namespace
