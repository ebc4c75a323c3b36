' Holds the editable state of a distributed-load assignment form and keeps its combo-box lists in
' step with the model data held in SAPData. Derived classes supply a saved value for every field
' through the MustOverride GetSaved functions, and provide the work done on Apply through
' DoApplyCallBack, which runs once validation passes. Each combo box is backed by a name list, a
' parallel index list and a selected name. The Update...NameList methods rebuild these from host
' callbacks and choose a selection in a fixed order: the desired name, then the saved name, then a
' fallback. Choosing a coordinate system flows through CoordSystemWasChanged into
' UpdateLoadDirectionNameList, so the direction choices follow the system type. Fields are often
' written directly, with change notifications raised afterwards in a batch, as
' ResetFormToDefaultValues does.
Option Explicit On
Imports System.Collections.Generic
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' MustInherit: a derived class must implement DoApplyCallBack and all twenty-one GetSaved
''' functions before it can be instantiated.
''' </summary>
Public MustInherit Class AssignLoadsDistributedBaseViewModel
    Inherits ViewModelBaseAssign

#Region "Variables"
    ''' <summary>
    ''' Holds -1 when the Local entry is selected; otherwise it holds the index returned by the
    ''' GetIndex callback. CoordSystemWasChanged is the only method here that writes it. There, the
    ''' value 1 is what classifies the system as global.
    ''' </summary>
    Protected _CoordSystem As Integer
    ''' <summary>
    ''' Backing field for LoadDirection. SelectedLoadDirectionName and UpdateLoadDirectionNameList
    ''' also write it directly, converting a description string back to its enum integer, so no
    ''' LoadDirection notification fires on those paths.
    ''' </summary>
    Protected _LoadDirection As eLoadDirection
    Protected _LoadType As eLoadType
    Protected _DistanceType As eDistanceType
    ''' <summary>
    ''' Relative and absolute distances are kept as two separate sets of four. DistanceType, through
    ''' DistanceTypeRelativeSelected and DistanceTypeAbsoluteSelected, tells the view which set is
    ''' active. ResetFormToDefaultValues resets both sets independently.
    ''' </summary>
    Protected _DistanceRelative1 As cValueDouble
    Protected _DistanceRelative2 As cValueDouble
    Protected _DistanceRelative3 As cValueDouble
    Protected _DistanceRelative4 As cValueDouble
    Protected _DistanceAbsolute1 As cValueDouble
    Protected _DistanceAbsolute2 As cValueDouble
    Protected _DistanceAbsolute3 As cValueDouble
    Protected _DistanceAbsolute4 As cValueDouble
    ''' <summary>
    ''' Forces and moments each have four point values plus a uniform value. LoadType selects the
    ''' active group through LoadTypeForceSelected and LoadTypeMomentSelected.
    ''' </summary>
    Protected _Force1 As cValueDouble
    Protected _Force2 As cValueDouble
    Protected _Force3 As cValueDouble
    Protected _Force4 As cValueDouble
    Protected _ForceUniform As cValueDouble
    Protected _Moment1 As cValueDouble
    Protected _Moment2 As cValueDouble
    Protected _Moment3 As cValueDouble
    Protected _Moment4 As cValueDouble
    Protected _MomentUniform As cValueDouble

    ' store code for parallel lists for combo boxes
    Protected _LoadPatternNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _LoadPatternNameList: entry j is the 1-based position in SAPData.LoadPattern of
    ''' the name at position j. This lets a visible name be mapped back to the model array after
    ''' filtering out patterns that are not alive, and after sorting.
    ''' </summary>
    Protected _LoadPatternIndexList() As Integer
    Protected _SelectedLoadPatternName As String

    Protected _CoordSystemNameList As New List(Of String)
    ''' <summary>
    ''' Uses the same scheme as the load pattern index. The Local entry is not part of
    ''' SAPData.CoordSystem, so IndexOf returns -1 for it and its slot holds 0.
    ''' </summary>
    Protected _CoordSystemIndexList() As Integer
    Protected _SelectedCoordSystemName As String
    ''' <summary>
    ''' Derived from _CoordSystem in CoordSystemWasChanged, and it decides which directions
    ''' UpdateLoadDirectionNameList offers. Until CoordSystemWasChanged first runs it holds 0, which
    ''' matches none of the enum members.
    ''' </summary>
    Protected _CoordSystemType As eCoordSystemType

    Protected _LoadDirectionNameList As New List(Of String)
    ''' <summary>
    ''' Unlike the other two index lists, these entries are eLoadDirection integer values, not array
    ''' positions. For example, the global list yields 4, 5, 6, 7, 8, 9, 10 and 11.
    ''' </summary>
    Protected _LoadDirectionIndexList() As Integer
    Protected _SelectedLoadDirectionName As String

    Protected _LoadTypeNameList As New List(Of String)
    Protected _LoadTypeIndexList() As Integer
    Protected _SelectedLoadTypeName As String

    ''' <summary>
    ''' Read by DeleteOptionSelected, DeleteOptionNotSelected and the four ...Selected flags. While
    ''' it equals Delete, all four selection flags read False.
    ''' </summary>
    Protected _ApplyOption As eApplyOption
#End Region
    ''' <summary>
    ''' Text of the extra coordinate-system entry that selects directions 1, 2 and 3.
    ''' UpdateCoordSystemNameList adds it to the list, and CoordSystemWasChanged compares the
    ''' selection against it case-insensitively to set _CoordSystem to -1.
    ''' </summary>
    Protected _LocalText As String = "Local"

    ''' <summary>
    ''' Apply calls this only after the attached view validates, or at once when no view is
    ''' attached.
    ''' </summary>
    Protected MustOverride Sub DoApplyCallBack()
    ''' <summary>
    ''' SetTextBox passes each numeric GetSaved result to SetTextBoxDouble alongside the matching
    ''' backing field.
    ''' </summary>
    Protected MustOverride Function GetSavedDistanceRelative1() As Double
    Protected MustOverride Function GetSavedDistanceRelative2() As Double
    Protected MustOverride Function GetSavedDistanceRelative3() As Double
    Protected MustOverride Function GetSavedDistanceRelative4() As Double
    Protected MustOverride Function GetSavedDistanceAbsolute1() As Double
    Protected MustOverride Function GetSavedDistanceAbsolute2() As Double
    Protected MustOverride Function GetSavedDistanceAbsolute3() As Double
    Protected MustOverride Function GetSavedDistanceAbsolute4() As Double
    Protected MustOverride Function GetSavedForce1() As Double
    Protected MustOverride Function GetSavedForce2() As Double
    Protected MustOverride Function GetSavedForce3() As Double
    Protected MustOverride Function GetSavedForce4() As Double
    Protected MustOverride Function GetSavedForceUniform() As Double
    Protected MustOverride Function GetSavedMoment1() As Double
    Protected MustOverride Function GetSavedMoment2() As Double
    Protected MustOverride Function GetSavedMoment3() As Double
    Protected MustOverride Function GetSavedMoment4() As Double
    Protected MustOverride Function GetSavedMomentUniform() As Double
    ''' <summary>
    ''' These are tried as the second-choice selection by the matching Update...NameList method. An
    ''' empty string means there is no saved choice, because each method tests for &lt;&gt; ""
    ''' before looking the name up.
    ''' </summary>
    Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
    Protected MustOverride Function GetSavedSelectedCoordSystemName() As String
    Protected MustOverride Function GetSavedSelectedLoadDirectionName() As String

#Region "Constructor"
    ''' <summary>
    ''' Implicitly calls the parameterless ViewModelBaseAssign constructor. The overload below
    ''' forwards viewAction instead.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

#End Region

#Region "Public Procedures/Functions"

    ''' <summary>
    ''' The descriptions are the exact strings shown in the direction list and parsed back by
    ''' cEnumTypeConverter, so editing one changes both what is displayed and which saved names
    ''' match. Values 1 to 3 are offered only for the Local entry. Gravity (10) and GravityProjected
    ''' (11) are offered only when _CoordSystem is 1.
    ''' </summary>
    Public Enum eLoadDirection
        <cDescription("1")> Local1 = 1
        <cDescription("2")> Local2 = 2
        <cDescription("3")> Local3 = 3
        <cDescription("X")> X = 4
        <cDescription("Y")> Y = 5
        <cDescription("Z")> Z = 6
        <cDescription("X Projected")> XProjected = 7
        <cDescription("Y Projected")> YProjected = 8
        <cDescription("Z Projected")> ZProjected = 9
        <cDescription("Gravity")> Gravity = 10
        <cDescription("Gravity Projected")> GravityProjected = 11
    End Enum
    ''' <summary>
    ''' SelectedLoadTypeName converts these descriptions back to values, for example "Moment" to 2.
    ''' ResetFormToDefaultValues selects Force.
    ''' </summary>
    Public Enum eLoadType
        <cDescription("Force")> Force = 1
        <cDescription("Moment")> Moment = 2
    End Enum
    ''' <summary>
    ''' The descriptions are the same English texts that txtRelativeDistancefromEndI and
    ''' txtAbsoluteDistancefromEndI pass to GetTranslation.
    ''' </summary>
    Public Enum eDistanceType
        <cDescription("Relative Distance from End-I")> Relative = 1
        <cDescription("Absolute Distance from End-I")> Absolute = 2
    End Enum
    ''' <summary>
    ''' CoordSystemWasChanged maps _CoordSystem -1 to IsLocal, 1 to IsGlobal, and any other value to
    ''' IsOther.
    ''' </summary>
    Enum eCoordSystemType
        IsLocal = 1
        IsGlobal = 2
        IsOther = 3
    End Enum

    ''' <summary>
    ''' The setter notifies only this property. It leaves _SelectedLoadDirectionName untouched, so
    ''' the selected direction name and this value can disagree when LoadDirection is set directly.
    ''' </summary>
    Public Property LoadDirection As eLoadDirection
        Get
            Return _LoadDirection
        End Get
        Set(ByVal value As eLoadDirection)
            _LoadDirection = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadDirection))
        End Set
    End Property
    ''' <summary>
    ''' The two load-type flags are re-notified here because their getters read _LoadType.
    ''' </summary>
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(ByVal value As eLoadType)
            _LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeForceSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeMomentSelected))
        End Set
    End Property
    ''' <summary>
    ''' The two distance-type flags are re-notified here because their getters read _DistanceType.
    ''' </summary>
    Public Property DistanceType As eDistanceType
        Get
            Return _DistanceType
        End Get
        Set(ByVal value As eDistanceType)
            _DistanceType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeRelativeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeAbsoluteSelected))
        End Set
    End Property
    ''' <summary>
    ''' Relative distances carry a unitless ratio and are validated to lie between 0 and 1
    ''' inclusive. The reset defaults 0, 0.25, 0.75 and 1 all satisfy this rule.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public Property DistanceRelative1 As cValueDouble
        Get
            Return _DistanceRelative1
        End Get
        Set(ByVal value As cValueDouble)
            ' Replaces the whole cValueDouble object. ResetFormToDefaultValues instead writes
            ' .Value on the existing object and raises the notification afterwards.
            _DistanceRelative1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative1))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public Property DistanceRelative2 As cValueDouble
        Get
            Return _DistanceRelative2
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceRelative2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative2))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public Property DistanceRelative3 As cValueDouble
        Get
            Return _DistanceRelative3
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceRelative3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative3))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public Property DistanceRelative4 As cValueDouble
        Get
            Return _DistanceRelative4
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceRelative4 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative4))
        End Set
    End Property
    ''' <summary>
    ''' Absolute distances carry the DISTANCE unit type and only need to be zero or greater. Nothing
    ''' here checks them against an upper bound.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.DISTANCE),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property DistanceAbsolute1 As cValueDouble
        Get
            Return _DistanceAbsolute1
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceAbsolute1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute1))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.DISTANCE),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property DistanceAbsolute2 As cValueDouble
        Get
            Return _DistanceAbsolute2
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceAbsolute2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute2))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.DISTANCE),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property DistanceAbsolute3 As cValueDouble
        Get
            Return _DistanceAbsolute3
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceAbsolute3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute3))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.DISTANCE),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property DistanceAbsolute4 As cValueDouble
        Get
            Return _DistanceAbsolute4
        End Get
        Set(ByVal value As cValueDouble)
            _DistanceAbsolute4 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute4))
        End Set
    End Property
    ''' <summary>
    ''' Forces have no sign rule, so negative values pass. Only the input-present and CheckNum rules
    ''' apply.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.FORCE),
MultiValueConverter(GetType(TextBoxUnitConverter)),
Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Force1 As cValueDouble
        Get
            Return _Force1
        End Get
        Set(ByVal value As cValueDouble)
            _Force1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force1))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.FORCE),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Force2 As cValueDouble
        Get
            Return _Force2
        End Get
        Set(ByVal value As cValueDouble)
            _Force2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force2))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.FORCE),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Force3 As cValueDouble
        Get
            Return _Force3
        End Get
        Set(ByVal value As cValueDouble)
            _Force3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force3))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.FORCE),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Force4 As cValueDouble
        Get
            Return _Force4
        End Get
        Set(ByVal value As cValueDouble)
            _Force4 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force4))
        End Set
    End Property
    ''' <summary>
    ''' The uniform force is validated the same way as the four point forces.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.FORCE),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ForceUniform As cValueDouble
        Get
            Return _ForceUniform
        End Get
        Set(ByVal value As cValueDouble)
            _ForceUniform = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ForceUniform))
        End Set
    End Property
    ''' <summary>
    ''' Moments follow the same rules as forces but carry the MOMENT unit type.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.MOMENT),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Moment1 As cValueDouble
        Get
            Return _Moment1
        End Get
        Set(ByVal value As cValueDouble)
            _Moment1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment1))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.MOMENT),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Moment2 As cValueDouble
        Get
            Return _Moment2
        End Get
        Set(ByVal value As cValueDouble)
            _Moment2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment2))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.MOMENT),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Moment3 As cValueDouble
        Get
            Return _Moment3
        End Get
        Set(ByVal value As cValueDouble)
            _Moment3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment3))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.MOMENT),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Moment4 As cValueDouble
        Get
            Return _Moment4
        End Get
        Set(ByVal value As cValueDouble)
            _Moment4 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment4))
        End Set
    End Property
    ''' <summary>
    ''' The uniform moment is validated the same way as the four point moments.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.MOMENT),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MomentUniform As cValueDouble
        Get
            Return _MomentUniform
        End Get
        Set(ByVal value As cValueDouble)
            _MomentUniform = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.MomentUniform))
        End Set
    End Property
    ' code for combo boxes and list boxes
    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            ' Returns a fresh copy on every read, so a caller cannot alter _LoadPatternNameList
            ' through it. Each read allocates a new list.
            Dim strList As New List(Of String)
            For j = 0 To _LoadPatternNameList.Count - 1
                strList.Add(_LoadPatternNameList(j))
            Next
            Return strList
        End Get
    End Property
    ''' <summary>
    ''' The setter only stores the name and raises no notification, unlike the direction and
    ''' load-type selections.
    ''' </summary>
    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(ByVal value As String)
            _SelectedLoadPatternName = value
        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy on every read. The copy includes the Local entry added by
    ''' UpdateCoordSystemNameList.
    ''' </summary>
    Public ReadOnly Property CoordSystemNameList As List(Of String)
        Get
            Dim strList As New List(Of String)
            For j = 0 To _CoordSystemNameList.Count - 1
                strList.Add(_CoordSystemNameList(j))
            Next
            Return strList
        End Get
    End Property
    Public Property SelectedCoordSystemName As String
        Get
            Return _SelectedCoordSystemName
        End Get
        Set(ByVal value As String)
            ' Re-derives _CoordSystem and _CoordSystemType and rebuilds the direction list,
            ' keeping the current direction if the new system still offers it.
            ' SelectedCoordSystemName itself is not re-notified here.
            _SelectedCoordSystemName = value
            CoordSystemWasChanged()
        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy of the directions currently offered, which depend on _CoordSystemType.
    ''' </summary>
    Public ReadOnly Property LoadDirectionNameList As List(Of String)
        Get
            Dim strList As New List(Of String)
            For j = 0 To _LoadDirectionNameList.Count - 1
                strList.Add(_LoadDirectionNameList(j))
            Next
            Return strList
        End Get
    End Property
    Public Property SelectedLoadDirectionName As String
        Get
            Return _SelectedLoadDirectionName
        End Get
        Set(ByVal value As String)
            _SelectedLoadDirectionName = value
            ' Converts the chosen description back to its eLoadDirection value, for example
            ' "Gravity" to 10. LoadDirection changes without its own notification.
            _LoadDirection = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDirection), _SelectedLoadDirectionName)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadDirectionName))
        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy of _LoadTypeNameList. Nothing in this class fills that list, so its
    ''' contents come from elsewhere.
    ''' </summary>
    Public ReadOnly Property LoadTypeNameList As List(Of String)
        Get
            Dim strList As New List(Of String)
            For j = 0 To _LoadTypeNameList.Count - 1
                strList.Add(_LoadTypeNameList(j))
            Next
            Return strList
        End Get
    End Property
    Public Property SelectedLoadTypeName As String
        Get
            Return _SelectedLoadTypeName
        End Get
        Set(ByVal value As String)
            _SelectedLoadTypeName = value
            ' Converts the description to its eLoadType value, for example "Force" to 1. The two
            ' flags below are re-notified because they read _LoadType.
            _LoadType = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadType), _SelectedLoadTypeName)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadTypeName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeForceSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeMomentSelected))
        End Set
    End Property
    ''' <summary>
    ''' Six derived flags read _ApplyOption, so each one is re-notified whenever the option changes.
    ''' </summary>
    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeForceSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeMomentSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeRelativeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeAbsoluteSelected))
        End Set
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            ' Builds a new DelegateCommand on every read, each bound to ResetFormToDefaultValues.
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    Public ReadOnly Property DeleteOptionSelected As Boolean
        Get
            ' DeleteOptionNotSelected below is always this value's negation.
            Return (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return Not (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property LoadTypeForceSelected As Boolean
        Get
            ' True only when loads are forces and the option is not Delete. For example, Force
            ' with ApplyOption Delete gives False.
            Return (_LoadType = eLoadType.Force) AndAlso Not (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property LoadTypeMomentSelected As Boolean
        Get
            ' True only when loads are moments and the option is not Delete.
            Return (_LoadType = eLoadType.Moment) AndAlso Not (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property DistanceTypeRelativeSelected As Boolean
        Get
            ' True only for relative distances when the option is not Delete. For example,
            ' Relative with Replace gives True.
            Return (_DistanceType = eDistanceType.Relative) AndAlso Not (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property DistanceTypeAbsoluteSelected As Boolean
        Get
            ' True only for absolute distances when the option is not Delete.
            Return (_DistanceType = eDistanceType.Absolute) AndAlso Not (_ApplyOption = eApplyOption.Delete)
        End Get
    End Property
#End Region

#Region "local accssible text for the assign ui"
    ''' <summary>
    ''' Returns the same literal as txtAssignLoadsDistributedBaseViewModel.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLoadsDistributedBaseViewModel"
        End Get
    End Property

    ''' <summary>
    ''' Each txt property below passes its English text together with this key string to
    ''' GetTranslation.
    ''' </summary>
    Public ReadOnly Property txtAssignLoadsDistributedBaseViewModel As String
        Get
            Return "AssignLoadsDistributedBaseViewModel"
        End Get
    End Property

    Public ReadOnly Property txtGeneral As String
        Get
            Return GetTranslation("General", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property txtLoadDirection As String
        Get
            Return GetTranslation("Load Direction", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property txtLoadType As String
        Get
            Return GetTranslation("Load Type", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property txtUniformLoad As String
        Get
            Return GetTranslation("Uniform Load", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtTrapezoidalLoads As String
        Get
            Return GetTranslation("Trapezoidal Loads", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtRelativeDistance As String
        Get
            Return GetTranslation("Relative Distance", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtAbsoluteDistance As String
        Get
            Return GetTranslation("Absolute Distance", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtDistance As String
        Get
            Return GetTranslation("Distance", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtLoads As String
        Get
            Return GetTranslation("Loads", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtRelativeDistancefromEndI As String
        Get
            ' This text matches the eDistanceType.Relative description.
            Return GetTranslation("Relative Distance from End-I", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property
    Public ReadOnly Property txtAbsoluteDistancefromEndI As String
        Get
            ' This text matches the eDistanceType.Absolute description.
            Return GetTranslation("Absolute Distance from End-I", txtAssignLoadsDistributedBaseViewModel)
        End Get
    End Property

#End Region

#Region "COMMANDS"
#End Region

    ''' <summary>
    ''' Raises a change for each of the 18 numeric values, passing the cValueDouble objects rather
    ''' than property names. The list covers four relative distances, four absolute distances, five
    ''' forces and five moments.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(DistanceRelative1)
        OnPropertyChanged(DistanceRelative2)
        OnPropertyChanged(DistanceRelative3)
        OnPropertyChanged(DistanceRelative4)
        OnPropertyChanged(DistanceAbsolute1)
        OnPropertyChanged(DistanceAbsolute2)
        OnPropertyChanged(DistanceAbsolute3)
        OnPropertyChanged(DistanceAbsolute4)
        OnPropertyChanged(Force1)
        OnPropertyChanged(Force2)
        OnPropertyChanged(Force3)
        OnPropertyChanged(Force4)
        OnPropertyChanged(ForceUniform)
        OnPropertyChanged(Moment1)
        OnPropertyChanged(Moment2)
        OnPropertyChanged(Moment3)
        OnPropertyChanged(Moment4)
        OnPropertyChanged(MomentUniform)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Always reports zero selected objects.
        Return 0
    End Function
    ''' <summary>
    ''' Restores the form defaults: the Global system, the Dead pattern, Gravity direction, Force
    ''' type, Relative distances at 0, 0.25, 0.75 and 1, all loads at 0, and the Replace option.
    ''' </summary>
    Protected Sub ResetFormToDefaultValues()
        ' Selects the first entry equal to "Global", ignoring case. If there is none, the previous
        ' coordinate system stays selected.
        For j = 0 To _CoordSystemNameList.Count - 1
            If StrCompX(_CoordSystemNameList(j), "Global", CompareMethod.Text) = 0 Then
                _SelectedCoordSystemName = _CoordSystemNameList(j)
                Exit For
            End If
        Next
        ' Runs before the direction is set, so _CoordSystemType matches the chosen system. It
        ' rebuilds the direction list using the old direction name, and that name is then
        ' overwritten with Gravity below.
        CoordSystemWasChanged()

        ' Selects the first pattern named "Dead", ignoring case. If none exists, the current
        ' pattern selection is kept.
        For j = 0 To _LoadPatternNameList.Count - 1
            If StrCompX(_LoadPatternNameList(j), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(j)
                Exit For
            End If
        Next

        ' Stores the description strings ("Gravity" and "Force") rather than the enum values,
        ' matching what the combo lists hold.
        _SelectedLoadDirectionName = cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity)
        _SelectedLoadTypeName = cEnumTypeConverter.GetEnumDescription(eLoadType.Force)

        ' These fields are written directly, bypassing the setters, so no notification fires until
        ' the batch at the end.
        _LoadDirection = eLoadDirection.Gravity
        _LoadType = eLoadType.Force
        _DistanceType = eDistanceType.Relative
        ' Each value object is updated in place only when it already exists. A field that is
        ' Nothing stays Nothing and receives no default.
        If _DistanceRelative1 IsNot Nothing Then
            _DistanceRelative1.Value = 0
        End If
        If _DistanceRelative2 IsNot Nothing Then
            ' The four relative points become 0, 0.25, 0.75 and 1. They increase from End-I and
            ' all lie within the 0 to 1 validation range.
            _DistanceRelative2.Value = 0.25
        End If
        If _DistanceRelative3 IsNot Nothing Then
            _DistanceRelative3.Value = 0.75
        End If
        If _DistanceRelative4 IsNot Nothing Then
            _DistanceRelative4.Value = 1
        End If
        ' Absolute distances all reset to 0, unlike the spread of relative defaults.
        If _DistanceAbsolute1 IsNot Nothing Then
            _DistanceAbsolute1.Value = 0
        End If
        If _DistanceAbsolute2 IsNot Nothing Then
            _DistanceAbsolute2.Value = 0
        End If
        If _DistanceAbsolute3 IsNot Nothing Then
            _DistanceAbsolute3.Value = 0
        End If
        If _DistanceAbsolute4 IsNot Nothing Then
            _DistanceAbsolute4.Value = 0
        End If
        If _Force1 IsNot Nothing Then
            _Force1.Value = 0
        End If
        If _Force2 IsNot Nothing Then
            _Force2.Value = 0
        End If
        If _Force3 IsNot Nothing Then
            _Force3.Value = 0
        End If
        If _Force4 IsNot Nothing Then
            _Force4.Value = 0
        End If
        If _ForceUniform IsNot Nothing Then
            _ForceUniform.Value = 0
        End If
        If _Moment1 IsNot Nothing Then
            _Moment1.Value = 0
        End If
        If _Moment2 IsNot Nothing Then
            _Moment2.Value = 0
        End If
        If _Moment3 IsNot Nothing Then
            _Moment3.Value = 0
        End If
        If _Moment4 IsNot Nothing Then
            _Moment4.Value = 0
        End If
        If _MomentUniform IsNot Nothing Then
            _MomentUniform.Value = 0
        End If
        ' Written directly, so the six dependent flags are raised explicitly in the batch below.
        _ApplyOption = eApplyOption.Replace

        ' A single batch of notifications follows once every field is set, so bound controls read
        ' a consistent state. It includes the derived flags, whose backing fields changed above.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadTypeName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadDirection))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative4))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute4))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force4))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ForceUniform))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment4))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.MomentUniform))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DeleteOptionNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DeleteOptionSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeForceSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadTypeMomentSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeRelativeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceTypeAbsoluteSelected))
    End Sub
    ''' <summary>
    ''' Re-reads the load patterns and keeps the current selection when that pattern still exists.
    ''' </summary>
    Protected Sub LoadPatternsChanged()
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub
    ''' <summary>
    ''' Selection precedence is desiredSelectedName, then the saved name, then the first entry. A
    ''' non-empty desired name that is absent from the list falls through to the saved name.
    ''' </summary>
    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim strList As New List(Of String), selectedText As String, j As Integer

        _LoadPatternNameList.Clear()
        ' The host callback is invoked with SAPData's pattern count and array. The loop below
        ' reads them afterwards, 1-based from 1 to NumberLoadPatterns.
        CallBackDefinitions.GetLoadPatterns.Invoke(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For j = 1 To SAPData.NumberLoadPatterns
            ' strList collects every pattern, including those that are not alive, so IndexOf below
            ' yields a position in the full array. Only alive patterns become visible names.
            strList.Add(SAPData.LoadPattern(j).Name)
            If SAPData.LoadPattern(j).alive Then
                _LoadPatternNameList.Add(SAPData.LoadPattern(j).Name)
            End If
        Next

        ' Runs before the index list is built, so the index list follows whatever order this call
        ' leaves.
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        If _LoadPatternNameList.Count > 0 Then
            ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)
            For j = 0 To _LoadPatternNameList.Count - 1
                ' Example: with patterns A (alive), B (not alive) and C (alive), strList is A, B,
                ' C. If the visible list stays A, C, the index list is 1, 3.
                _LoadPatternIndexList(j) = strList.IndexOf(_LoadPatternNameList(j)) + 1
            Next
        Else
            ' An empty list still gets a one-element index array holding 0.
            ReDim _LoadPatternIndexList(0)
        End If

        If _LoadPatternNameList.Count > 0 Then
            selectedText = ""
            ' Example: if desired "Live" is absent but the saved name "Wind" is present, "Wind" is
            ' selected. If neither name is present, the first sorted entry is selected.
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                selectedText = desiredSelectedName
            ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
                selectedText = GetSavedSelectedLoadPatternName()
            End If
            If selectedText <> "" Then
                _SelectedLoadPatternName = selectedText
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            ' When no pattern is alive the selection becomes Nothing.
            _SelectedLoadPatternName = Nothing
        End If

        ' The list copy is notified after the selection, as it is in the coordinate-system and
        ' direction updates.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadPatternNameList))
    End Sub

    Protected Sub CoordSystemWasChanged()
        ' The selection is compared with _LocalText using CompareMethod.Text, so case is ignored.
        If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
            _CoordSystem = -1
        Else
            ' Looks up the selected name's index through the host GetIndex callback, passing the
            ' "CoordSystem" label and SAPData's count.
            _CoordSystem = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
        End If
        ' The index 1 marks the system as global, which enables the Gravity directions. Any other
        ' non-local index gives the six-direction list without gravity.
        Select Case _CoordSystem
            Case -1
                _CoordSystemType = eCoordSystemType.IsLocal

            Case 1
                _CoordSystemType = eCoordSystemType.IsGlobal
            Case Else
                _CoordSystemType = eCoordSystemType.IsOther
        End Select

        ' Passes the current direction name so it survives the rebuild when the new system still
        ' offers it.
        UpdateLoadDirectionNameList(_SelectedLoadDirectionName)
    End Sub

    ''' <summary>
    ''' Re-reads the coordinate systems and keeps the current selection if present. It does not call
    ''' CoordSystemWasChanged, so _CoordSystem, _CoordSystemType and the direction list keep their
    ''' previous values.
    ''' </summary>
    Protected Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCoordSystemName)
    End Sub

    Protected Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
        Dim strList As New List(Of String), selectedText As String, j As Integer
        'desired selected name is either a newly added coordinate system or a previously selected value which is removed

        _CoordSystemNameList.Clear()
        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        ' The Local entry is added before the model systems, so the list holds at least one entry.
        _CoordSystemNameList.Add(_LocalText)

        For j = 1 To SAPData.NumberCoordSystems
            strList.Add(SAPData.CoordSystem(j).csname)
            ' Only systems marked alive are listed, while strList keeps all of them so positions
            ' stay relative to the full array.
            If SAPData.CoordSystem(j).alive Then
                _CoordSystemNameList.Add(SAPData.CoordSystem(j).csname)
            End If
        Next
        ' Sorting happens before the index list is built, so indices follow the final order.
        fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)

        If _CoordSystemNameList.Count > 0 Then
            ReDim _CoordSystemIndexList(_CoordSystemNameList.Count - 1)
            For j = 0 To _CoordSystemNameList.Count - 1
                ' Example: SAPData systems GLOBAL and CSYS1 with the list Local, GLOBAL, CSYS1
                ' give indices 0, 1, 2. Local maps to 0 because IndexOf returns -1.
                _CoordSystemIndexList(j) = strList.IndexOf(_CoordSystemNameList(j)) + 1
            Next
        Else
            ReDim _CoordSystemIndexList(0)
        End If

        If _CoordSystemNameList.Count > 0 Then
            selectedText = ""
            If desiredSelectedName <> "" AndAlso _CoordSystemNameList.Contains(desiredSelectedName) Then
                selectedText = desiredSelectedName
            ElseIf GetSavedSelectedCoordSystemName() <> "" AndAlso _CoordSystemNameList.Contains(GetSavedSelectedCoordSystemName()) Then
                selectedText = GetSavedSelectedCoordSystemName()
            End If
            If selectedText <> "" Then
                _SelectedCoordSystemName = selectedText
            Else
                ' Fallback when neither the desired nor the saved name matches: the first entry
                ' equal to "Global" ignoring case, otherwise the first entry.
                Dim cSys As Boolean
                cSys = False
                For j = 0 To _CoordSystemNameList.Count - 1
                    If StrCompX(_CoordSystemNameList(j), "Global", CompareMethod.Text) = 0 Then
                        _SelectedCoordSystemName = _CoordSystemNameList(j)
                        cSys = True
                        Exit For
                    End If
                Next
                If Not cSys Then
                    _SelectedCoordSystemName = _CoordSystemNameList(0)
                End If
            End If
        Else
            _SelectedCoordSystemName = Nothing
        End If

        ' Only the name and list are notified here. The dependent direction state is refreshed
        ' only through CoordSystemWasChanged.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.CoordSystemNameList))
    End Sub

    ''' <summary>
    ''' Rebuilds the direction choices for the current _CoordSystemType. It gives 3 entries for
    ''' local, 8 for global and 6 for other. With _CoordSystemType 0 no case matches and the list
    ''' stays empty.
    ''' </summary>
    Protected Sub UpdateLoadDirectionNameList(Optional ByVal desiredSelectedName As String = "")
        Dim strList As New List(Of String), selectedText As String, j As Integer

        _LoadDirectionNameList.Clear()

        Select Case _CoordSystemType
            Case eCoordSystemType.IsLocal
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local1))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local2))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local3))
            Case eCoordSystemType.IsGlobal
                ' The global list shares the six axis and projected entries with the other-system
                ' list, then adds Gravity and Gravity Projected.
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.X))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Y))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Z))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.XProjected))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.YProjected))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.ZProjected))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.GravityProjected))

            Case eCoordSystemType.IsOther
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.X))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Y))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Z))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.XProjected))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.YProjected))
                _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.ZProjected))
        End Select

        If _LoadDirectionNameList.Count > 0 Then
            ReDim _LoadDirectionIndexList(_LoadDirectionNameList.Count - 1)
            For j = 0 To _LoadDirectionNameList.Count - 1
                ' Each index is the enum value behind the description. For example, "X Projected"
                ' maps to 7.
                _LoadDirectionIndexList(j) = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDirection), _LoadDirectionNameList(j))
            Next
        Else
            ReDim _LoadDirectionIndexList(0)
        End If

        ' Example: switching from the global system with Gravity selected to another system drops
        ' Gravity from the list. The saved name is tried next, and if it is also absent the first
        ' entry "X" is selected.
        If _LoadDirectionNameList.Count > 0 Then
            selectedText = ""
            If desiredSelectedName <> "" AndAlso _LoadDirectionNameList.Contains(desiredSelectedName) Then
                selectedText = desiredSelectedName
            ElseIf GetSavedSelectedLoadDirectionName() <> "" AndAlso _LoadDirectionNameList.Contains(GetSavedSelectedLoadDirectionName()) Then
                selectedText = GetSavedSelectedLoadDirectionName()
            End If
            If selectedText <> "" Then
                _SelectedLoadDirectionName = selectedText
            Else
                _SelectedLoadDirectionName = _LoadDirectionNameList(0)
            End If
            ' Keeps _LoadDirection in step with the chosen name. On an empty list it is left
            ' unchanged.
            _LoadDirection = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDirection), _SelectedLoadDirectionName)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadDirectionName))
        Else
            ' With no directions offered the selection becomes Nothing, and _LoadDirection keeps
            ' its previous value.
            _SelectedLoadDirectionName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.SelectedLoadDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.LoadDirectionNameList))
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' With no view attached, the callback runs without validation. With a view attached, it
        ' runs only when ValidateView returns True. fromOK is not read here.
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub
    ''' <summary>
    ''' Binds a single text box to one of the 18 numeric properties by name. The return value tells
    ''' the caller whether this class handled the name.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' A missing text box is reported as not handled.
        If oneTextBox Is Nothing Then
            Return False
        End If

        ' The view model type is passed so SetTextBoxDouble can look up the property and its
        ' attributes on this class.
        Dim vmType As Type = GetType(AssignLoadsDistributedBaseViewModel)
        Select Case propertyName
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative1)
                ' Each case gives SetTextBoxDouble the saved value from the derived class and the
                ' matching backing field, keyed by the reflected property name.
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative1), GetSavedDistanceRelative1(), _DistanceRelative1)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative2)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative2), GetSavedDistanceRelative2(), _DistanceRelative2)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative3)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative3), GetSavedDistanceRelative3(), _DistanceRelative3)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative4)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceRelative4), GetSavedDistanceRelative4(), _DistanceRelative4)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute1)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute1), GetSavedDistanceAbsolute1(), _DistanceAbsolute1)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute2)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute2), GetSavedDistanceAbsolute2(), _DistanceAbsolute2)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute3)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute3), GetSavedDistanceAbsolute3(), _DistanceAbsolute3)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute4)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.DistanceAbsolute4), GetSavedDistanceAbsolute4(), _DistanceAbsolute4)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force1)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force1), GetSavedForce1(), _Force1)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force2)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force2), GetSavedForce2(), _Force2)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force3)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force3), GetSavedForce3(), _Force3)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force4)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Force4), GetSavedForce4(), _Force4)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ForceUniform)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.ForceUniform), GetSavedForceUniform(), _ForceUniform)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment1)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment1), GetSavedMoment1(), _Moment1)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment2)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment2), GetSavedMoment2(), _Moment2)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment3)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment3), GetSavedMoment3(), _Moment3)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment4)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.Moment4), GetSavedMoment4(), _Moment4)
                Return True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.MomentUniform)
                SetTextBoxDouble(oneTextBox, propertyName, vmType, cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDistributedBaseViewModel) obj.MomentUniform), GetSavedMomentUniform(), _MomentUniform)
                Return True
            ' Any other property name returns False, leaving it for the caller to handle.
            Case Else
                Return False
        End Select

    End Function

#Region "Classes"
    ''' <summary>
    ''' VB resolves the &lt;cDescription(...)&gt; tags on the enums above to this nested attribute
    ''' class. It passes the text straight to cDescriptionAttributeBase.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Reports AssignLoadsDistributedBaseViewModel as the attribute's MyType.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignLoadsDistributedBaseViewModel)
            End Get

        End Property
    End Class
#End Region

End Class
End Namespace
