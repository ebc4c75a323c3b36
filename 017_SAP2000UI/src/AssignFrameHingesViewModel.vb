' Holds the state behind a dialog that assigns hinges to frame objects. Both constructors call
' DoNewActions, which seeds instance fields from Shared "Saved" defaults and fills the enum
' description lists. It then refreshes hinge properties through callbacks and keeps one
' S_FrameHingeAssign record per distribution option. When exactly one frame is selected, it copies
' that frame's current assignment into the matching record before building rows, info text and the
' view. String selection setters turn a display description back into its enum and raise change
' notifications for the Boolean properties that depend on it. The list getters hand out copies.
Option Explicit On 
Option Strict On


Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI.ViewModelBase
Imports CSIMDIForm.SAP2000Form
Imports sd = SAP2000UI.My.Resources.StringDictionary
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI

    Partial Public Class AssignFrameHingesViewModel
        Inherits ViewModelBaseAssign

#Region " Fields "

        ''' <summary>
        ''' General assignment record. DoNewActions tags it with HingeDistributionType 5, and only
        ''' the AssignExisting branch of the single-frame pickup replaces it.
        ''' </summary>
        Private _FrameHingeAssign As S_FrameHingeAssign
        ''' <summary>
        ''' One record per distribution option, tagged 1 to 4 in DoNewActions. The pickup replaces
        ''' only the record whose type matches the selected frame; the others keep their initialized
        ''' values.
        ''' </summary>
        Private _FrameHingeAssignForNonlinearBeamColumn As S_FrameHingeAssign
        Private _FrameHingeAssignForDistributedPlasticity As S_FrameHingeAssign
        Private _FrameHingeAssignForEqualSpacing As S_FrameHingeAssign
        Private _FrameHingeAssignForContinuousSpringSupport As S_FrameHingeAssign

        Private _CurrentSelectedHingeAssign As Integer
        ''' <summary>
        ''' Active distribution option. It starts from SavedDistributionOption and is replaced by
        ''' the picked-up frame's HingeDistributionType when exactly one frame is selected.
        ''' </summary>
        Private _DistributionOption As eDistributionOption

        Private _IntegrationType As eIntegrationType
        Private _SpacingType As eSpacingType
        Private _ApplyOption As eApplyOption

        ''' <summary>
        ''' Rows shown in the grid, built by FillItemList. ItemList_CollectionChanged is attached
        ''' only after that fill, so changes made while building the initial rows do not reach it.
        ''' </summary>
        Private _ItemList As ObservableCollection(Of cFrameHingeAssignRow)
        Private _DefinedHingesExist As Boolean

        Private _DefinedHingeList As New List(Of String)
        Private _HingeNameList As New List(Of String)
        Private _SelectedHingeName As String

        Private _DefinedHingeListForNonlinearBeamColumn As New List(Of String)
        Private _HingeNameListForNonlinearBeamColumn As New List(Of String)
        Private _SelectedHingeNameForNonlinearBeamColumn As String
        ''' <summary>
        ''' Set only during the single-frame pickup, when the copied hinge has a zero ipropass and a
        ''' non-negative AutoHingeType.
        ''' </summary>
        Private _IsSelectedHingeForNonlinearBeamColumnAuto As Boolean
        Private _HingeIsSelectedForNonlinearBeamColumn As Boolean
        Private _HingeNameListForOtherSpecialHinges As New List(Of String)
        Private _SelectedHingeNameForDistributedPlasticity As String
        Private _IsSelectedHingeForDistributedPlasticityAuto As Boolean
        Private _HingeIsSelectedForDistributedPlasticity As Boolean
        Private _SelectedHingeNameForEqualSpacing As String
        Private _IsSelectedHingeForEqualSpacingAuto As Boolean
        Private _HingeIsSelectedForEqualSpacing As Boolean
        Private _SelectedHingeNameForContinuousSpringSupport As String
        Private _IsSelectedHingeForContinuousSpringSupportAuto As Boolean


        ''' <summary>
        ''' Enum twin of _SelectedLocationType. DoNewActions and the SelectedLocationType setter
        ''' derive it from the description string.
        ''' </summary>
        Private _LocationType As eLocationType
        Private _LocationTypeList As New List(Of String)
        Private _SelectedLocationType As String
        ''' <summary>
        ''' Location values carry a unit type inside cValueDouble, so the same number can be shown
        ''' in display units.
        ''' </summary>
        Private _RelativeDistance As cValueDouble
        Private _AbsoluteDistance As cValueDouble

        ''' <summary>
        ''' Enum twin of _SelectedLengthOverwriteType, kept in step by the
        ''' SelectedLengthOverwriteType setter.
        ''' </summary>
        Private _LengthOverwriteType As eLengthOverwriteType
        Private _LengthOverwriteTypeList As New List(Of String)
        Private _SelectedLengthOverwriteType As String

        Private _SaveIndividualFiberResponse As eSaveIndividualFiberResponse
        Private _SaveIndividualFiberResponseList As New List(Of String)
        Private _SelectedSaveIndividualFiberResponse As String

        Private _RelativeLength As cValueDouble
        Private _AbsoluteLength As cValueDouble
        Private _ExpectedHingeLength As cValueDouble
        Private _ExpectedHingeLengthRelative As cValueDouble

        ''' <summary>
        ''' Chooses whether the expected hinge length is read from the relative or the absolute
        ''' field. It is loaded from the frame's record during the nonlinear beam-column pickup.
        ''' </summary>
        Private _IsRelativeExpectedHingeLength As Boolean
        Private _IsSaveNonlinearBeamColumn As Boolean
        Private _isSaveDistributedPlasticity As Boolean
        Private _IsSaveEqualSpacing As Boolean
        Private _IsSaveContinuousSpringSupport As Boolean
        Private _MaximumSpacing As cValueDouble

        Private _NumberOfHinges As cValueInteger

        Private _IsHingesAtTwoEnds As Boolean

        ''' <summary>
        ''' Index into _ItemList, or -1 when the list has no rows.
        ''' </summary>
        Private _SelectedRowIndex As Integer
        Private myFillFormButton As Button = Nothing

        ''' <summary>
        ''' Three lines of text for the current hinge and three for existing assignments.
        ''' DoNewActions resets all six before SetExistingHingeAssignsInfo fills the second set.
        ''' </summary>
        Private _CurrentHingeInfoLine1 As String
        Private _CurrentHingeInfoLine2 As String
        Private _CurrentHingeInfoLine3 As String
        Private _ExistingHingeAssignsInfoLine1 As String
        Private _ExistingHingeAssignsInfoLine2 As String
        Private _ExistingHingeAssignsInfoLine3 As String
        Private m_CurrentHingeIsAuto As Boolean
        Private _IsShowAdvancedParameters As Boolean

        ''' <summary>
        ''' Column descriptors exposed through the Column Info properties. They are plain get/set
        ''' with no change notification.
        ''' </summary>
        Private _NameInfo As cDataGridColumnInfo
        Private _LocationTypeInfo As cDataGridColumnInfo
        Private _RelativeDistanceInfo As cDataGridColumnInfo
        Private _AbsoluteDistanceInfo As cDataGridColumnInfo
        Private _LengthOverwriteTypeInfo As cDataGridColumnInfo
        Private _RelativeLengthInfo As cDataGridColumnInfo
        Private _AbsoluteLengthInfo As cDataGridColumnInfo
        Private _SaveIndividualFiberResponseInfo As cDataGridColumnInfo


#End Region

#Region " Hinge Types "

        ''' <summary>
        ''' Hinge type codes, stored as plain Integer constants numbered consecutively from 1 to 14.
        ''' </summary>
        Private Const HINGE_TYPE_P As Integer = 1
        Private Const HINGE_TYPE_V2 As Integer = 2
        Private Const HINGE_TYPE_V3 As Integer = 3
        Private Const HINGE_TYPE_T As Integer = 4
        Private Const HINGE_TYPE_M2 As Integer = 5
        Private Const HINGE_TYPE_M3 As Integer = 6
        Private Const HINGE_TYPE_PM2 As Integer = 7
        Private Const HINGE_TYPE_PM3 As Integer = 8
        Private Const HINGE_TYPE_M2M3 As Integer = 9
        Private Const HINGE_TYPE_PM2M3 As Integer = 10
        Private Const HINGE_TYPE_FIBER As Integer = 11
        Private Const HINGE_TYPE_FIBER_PM3 As Integer = 12
        Private Const HINGE_TYPE_PM2M3_PARAMETRIC_CONCRETE As Integer = 13
        Private Const HINGE_TYPE_PM2M3_PARAMETRIC_STEEL As Integer = 14

        ' ================ AutoHingeType = index of selected design code from PRFHinge::SetAutoHingeTypeIndex =======

        ' ' Integer values for FRAMEHINGEASSIGN:
        Private Const AUTO_HINGE_TYPE_CALTRANS As Integer = 2
        ''' <summary>
        ''' Only these auto hinge type indices have a named constant. The values are not
        ''' consecutive, so other indices have no name here.
        ''' </summary>
        Private Const AUTO_HINGE_TYPE_ASCE4113 As Integer = 4
        Private Const AUTO_HINGE_TYPE_EC82005 As Integer = 5
        Private Const AUTO_HINGE_TYPE_ASCE4117 As Integer = 6
#End Region

        ''' <summary>
        ''' The Saved* fields are Shared, so one copy serves every instance of this view model.
        ''' DoNewActions reads them as the starting values for each new dialog.
        ''' </summary>
        Private Shared SavedDistributionOption As eDistributionOption = eDistributionOption.NonlinearBeamColumn
        ''' <summary>
        ''' A structure field cannot be set up with an initializer call, so the shared constructor
        ''' calls Initialize on it once, before the type is first used.
        ''' </summary>
        Private Shared SavedFrameHingeAssign As S_FrameHingeAssign

        Shared Sub New()
            SavedFrameHingeAssign.Initialize()
        End Sub

        ''' <summary>
        ''' The default hinge name shown before the user picks one.
        ''' </summary>
        Private Shared SavedSelectedHingeName As String = "Auto"
        ''' <summary>
        ''' These defaults are stored as display descriptions, not enum values. DoNewActions
        ''' converts them back with GetEnumIntegerValueFromDescription.
        ''' </summary>
        Private Shared SavedSelectedLocationType As String = cEnumTypeConverter.GetEnumDescription(eLocationType.RelativeToClearLength, False)
        Private Shared SavedSelectedLengthOverwriteType As String = cEnumTypeConverter.GetEnumDescription(eLengthOverwriteType.None, False)
        Private Shared SavedSaveIndividualFiberResponse As String = cEnumTypeConverter.GetEnumDescription(eSaveIndividualFiberResponse.Yes, False)
        Private Shared SavedRelativeDistance As Double = 0
        Private Shared SavedAbsoluteDistance As Double = 0
        ''' <summary>
        ''' Relative length default as a fraction. For example, 0.1 on a 120-unit clear length would
        ''' mean 12 units.
        ''' </summary>
        Private Shared SavedRelativeLength As Double = 0.1#
        ''' <summary>
        ''' The default depends on the database unit system: 30 cm when metric, otherwise 12 in.
        ''' LengthFactorUnitToDB scales it into database length units. It is computed once, when the
        ''' type initializes, from the unit system at that moment.
        ''' </summary>
        Private Shared SavedAbsoluteLength As Double = If(CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric(), 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm), 12.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength._in))
        Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

        ''' <summary>
        ''' The same unit-dependent default as the absolute length: 30 cm or 12 in, converted to
        ''' database units.
        ''' </summary>
        Private Shared SavedExpectedHingeLength As Double = If(CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric(), 30.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm), 12.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength._in))
        Private Shared SavedExpectedHingeLengthRelative As Double = 0.1#
        Private Shared SavedIsRelativeExpectedHingeLength As Boolean = False ' default to Absolute 
        ''' <summary>
        ''' All four fiber-save defaults start True.
        ''' </summary>
        Private Shared SavedIsSaveNonlinearBeamColumn As Boolean = True
        Private Shared SavedisSaveDistributedPlasticity As Boolean = True
        Private Shared SavedIsSaveEqualSpacing As Boolean = True
        Private Shared SavedIsSaveContinuousSpringSupport As Boolean = True
        Private Shared SavedIntegrationType As eIntegrationType = eIntegrationType.GaussLobatto5point
        Private Shared SavedSpacingType As eSpacingType = eSpacingType.MaximumSpacing
        ''' <summary>
        ''' The maximum spacing default is 120 cm when the database is metric and 48 in otherwise,
        ''' converted to database length units once at type initialization.
        ''' </summary>
        Private Shared SavedMaximumSpacing As Double = If(CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric(), 120.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm), 48.0# * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength._in))
        ''' <summary>
        ''' The default count used for equal-spacing hinges.
        ''' </summary>
        Private Shared SavedNumberOfHinges As Integer = 5
        ''' <summary>
        ''' No initializer is given, so this starts as False.
        ''' </summary>
        Private Shared SavedIsHingesAtTwoEnds As Boolean

        ''' <summary>
        ''' Runs the base constructor first, then the shared setup in DoNewActions.
        ''' </summary>
        Public Sub New()
            MyBase.New
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Same as the parameterless constructor, but passes the view action to the base class.
        ''' </summary>
        Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' The steps run in this order: seed from defaults, fill lists, refresh hinge properties,
        ''' tag the records, pick up a selected frame, build rows and info, hook events, and create
        ''' the view last. Each later step reads state written by an earlier one.
        ''' </summary>
        Private Sub DoNewActions()

            ' Initialize runs before any field is read. The record may later be overwritten
            ' wholesale by the AssignExisting pickup.
            _FrameHingeAssign.Initialize()
            _SelectedHingeName = SavedSelectedHingeName
            _SelectedLocationType = SavedSelectedLocationType
            _SelectedLengthOverwriteType = SavedSelectedLengthOverwriteType
            _SelectedSaveIndividualFiberResponse = SavedSaveIndividualFiberResponse

            ' These values are written to fields, not properties, so no setter logic or
            ' notification runs while the view does not yet exist.
            _DistributionOption = SavedDistributionOption
            _IntegrationType = SavedIntegrationType
            _IsSaveNonlinearBeamColumn = SavedIsSaveNonlinearBeamColumn
            _isSaveDistributedPlasticity = SavedisSaveDistributedPlasticity
            _IsSaveEqualSpacing = SavedIsSaveEqualSpacing
            _IsSaveContinuousSpringSupport = SavedIsSaveContinuousSpringSupport

            _SpacingType = SavedSpacingType
            _IsHingesAtTwoEnds = SavedIsHingesAtTwoEnds
            _ApplyOption = SavedApplyOption

            'Fill Location Type List
            _LocationTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLocationType.RelativeToClearLength, False))
            ' Items are added in enum declaration order, and the combo box shows them as they are
            ' listed here.
            _LocationTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLocationType.DistanceFromIEndOffset, False))
            _LocationTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLocationType.DistanceFromJEndOffset, False))
            ' Recovers the enum from the saved description so the enum and its string agree. With
            ' the default description this yields RelativeToClearLength.
            _LocationType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLocationType), _SelectedLocationType, False), eLocationType)

            'Fill Length Overwrite Type List
            _LengthOverwriteTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLengthOverwriteType.None, False))
            _LengthOverwriteTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLengthOverwriteType.Relative, False))
            _LengthOverwriteTypeList.Add(cEnumTypeConverter.GetEnumDescription(eLengthOverwriteType.Absolute, False))
            ' With the default saved description of None, this gives eLengthOverwriteType.None.
            _LengthOverwriteType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLengthOverwriteType), _SelectedLengthOverwriteType, False), eLengthOverwriteType)

            'Fill Save Individual Fiber Response List
            _SaveIndividualFiberResponseList.Add(cEnumTypeConverter.GetEnumDescription(eSaveIndividualFiberResponse.Yes, False))
            _SaveIndividualFiberResponseList.Add(cEnumTypeConverter.GetEnumDescription(eSaveIndividualFiberResponse.No, False))
            ' With the default Yes description, the enum becomes eSaveIndividualFiberResponse.Yes.
            _SaveIndividualFiberResponse = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSaveIndividualFiberResponse), _SelectedSaveIndividualFiberResponse, False), eSaveIndividualFiberResponse)


            ' Clearing runs before GetHingeProps, so the count and array written into SAPData
            ' reflect the cleaned set.
            CallBackDefinitions.CleanHingePropertiesNow.Invoke()
            CallBackDefinitions.GetHingeProps.Invoke(SAPData.NumberHingeProps, SAPData.HingeProp)

            ' Runs after the fetch so it works from the refreshed SAPData hinge properties.
            SetDefinedHingeList()

            ' Each record is reset and then tagged with its distribution number, 1 to 4 for the
            ' special options and 5 for the general record, before any pickup replaces one of
            ' them.
            _FrameHingeAssignForNonlinearBeamColumn.Initialize()
            _FrameHingeAssignForDistributedPlasticity.Initialize()
            _FrameHingeAssignForEqualSpacing.Initialize()
            _FrameHingeAssignForContinuousSpringSupport.Initialize()
            _FrameHingeAssignForNonlinearBeamColumn.HingeDistributionType = 1 ' for properties below to carry over
            _FrameHingeAssignForDistributedPlasticity.HingeDistributionType = 2
            _FrameHingeAssignForEqualSpacing.HingeDistributionType = 3
            _FrameHingeAssignForContinuousSpringSupport.HingeDistributionType = 4
            _FrameHingeAssign.HingeDistributionType = 5

            ' If this form is initialized when frames are already selected, pick up the frame hinge settings
            If SAPData.NumberSelectedFrameObjects = 1 Then
                Dim unitType As cDisplayUnit.eType
                Dim GoToSubRoutine As Boolean = False
                Dim assign As New S_FrameHingeAssign
                ' The callback reports through GoToSubRoutine whether it supplied an assignment.
                ' While that stays False, the frame's settings are ignored.
                CallBackDefinitions.FrameHingeAssignmentForForm.Invoke(GoToSubRoutine, assign)
                If GoToSubRoutine Then

                    ' Only the record matching the frame's distribution type is replaced, with a
                    ' clone. The branch then pushes that record's values into properties so their
                    ' setters run.
                    Select Case assign.HingeDistributionType
                        Case eDistributionOption.NonlinearBeamColumn
                            _FrameHingeAssignForNonlinearBeamColumn = assign.Clone

                            ' A zero ipropass together with a non-negative AutoHingeType marks the
                            ' hinge as automatic. For example, ipropass 0 with AutoHingeType 4
                            ' sets the flag, while AutoHingeType -1 leaves it False.
                            If _FrameHingeAssignForNonlinearBeamColumn.OneHinge.ipropass = 0 AndAlso _FrameHingeAssignForNonlinearBeamColumn.OneHinge.AutoHingeType >= 0 Then
                                _IsSelectedHingeForNonlinearBeamColumnAuto = True
                            End If
                            ' The unit type is looked up from this class's property metadata, so
                            ' the new cValueDouble carries the unit that the property's display
                            ' expects.
                            unitType = GetUnitType(GetType(AssignFrameHingesViewModel), NameOf(ExpectedHingeLength))
                            ExpectedHingeLength = New cValueDouble(_FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLength, unitType)

                            unitType = GetUnitType(GetType(AssignFrameHingesViewModel), NameOf(ExpectedHingeLengthRelative))
                            ExpectedHingeLengthRelative = New cValueDouble(_FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLengthRelative, unitType)

                            IsRelativeExpectedHingeLength = _FrameHingeAssignForNonlinearBeamColumn.IsRelativeExpectedHingeLength

                            ' The fiber-save flag comes from the single-hinge data, not from the
                            ' record's top level.
                            IsSaveNonlinearBeamColumn = _FrameHingeAssignForNonlinearBeamColumn.OneHinge.bSaveFiberResults

                        Case eDistributionOption.DistributedPlasticity
                            _FrameHingeAssignForDistributedPlasticity = assign.Clone
                            If _FrameHingeAssignForDistributedPlasticity.OneHinge.ipropass = 0 AndAlso _FrameHingeAssignForDistributedPlasticity.OneHinge.AutoHingeType >= 0 Then
                                _IsSelectedHingeForDistributedPlasticityAuto = True
                            End If
                            ' The record stores the integration type as a number, and the cast
                            ' maps it onto eIntegrationType.
                            IntegrationType = CType(_FrameHingeAssignForDistributedPlasticity.IntegrationType, eIntegrationType)
                            IsSaveDistributedPlasticity = _FrameHingeAssignForDistributedPlasticity.OneHinge.bSaveFiberResults

                        Case eDistributionOption.EqualSpacing
                            _FrameHingeAssignForEqualSpacing = assign.Clone
                            If _FrameHingeAssignForEqualSpacing.OneHinge.ipropass = 0 AndAlso _FrameHingeAssignForEqualSpacing.OneHinge.AutoHingeType >= 0 Then
                                _IsSelectedHingeForEqualSpacingAuto = True
                            End If
                            ' The spacing type likewise arrives as a number and is cast to
                            ' eSpacingType.
                            SpacingType = CType(_FrameHingeAssignForEqualSpacing.SpacingType, eSpacingType)

                            unitType = GetUnitType(GetType(AssignFrameHingesViewModel), NameOf(MaximumSpacing))
                            MaximumSpacing = New cValueDouble(_FrameHingeAssignForEqualSpacing.MaxSpacing, unitType)

                            unitType = GetUnitType(GetType(AssignFrameHingesViewModel), NameOf(NumberOfHinges))
                            ' The hinge count uses cValueInteger with its own unit type looked up
                            ' the same way.
                            NumberOfHinges = New cValueInteger(_FrameHingeAssignForEqualSpacing.NumberOfHinges, unitType)

                            IsHingesAtTwoEnds = _FrameHingeAssignForEqualSpacing.IsHingesAtTwoEnds
                            IsSaveEqualSpacing = _FrameHingeAssignForEqualSpacing.OneHinge.bSaveFiberResults

                        Case eDistributionOption.ContinuousSpringSupport
                            _FrameHingeAssignForContinuousSpringSupport = assign.Clone
                            If _FrameHingeAssignForContinuousSpringSupport.OneHinge.ipropass = 0 AndAlso _FrameHingeAssignForContinuousSpringSupport.OneHinge.AutoHingeType >= 0 Then
                                _IsSelectedHingeForContinuousSpringSupportAuto = True
                            End If
                            IsSaveContinuousSpringSupport = _FrameHingeAssignForContinuousSpringSupport.OneHinge.bSaveFiberResults

                        ' The general case copies the record only; no auto flag or property is
                        ' updated.
                        Case eDistributionOption.AssignExisting
                            _FrameHingeAssign = assign.Clone

                    End Select

                    ' This runs after the Select, and there is no Case Else. A distribution type
                    ' matching none of the branches still becomes the active option, with no
                    ' record copied.
                    _DistributionOption = CType(assign.HingeDistributionType, eDistributionOption)
                End If

            End If ' If SAPData.NumberSelectedFrameObjects = 1 pick up the frame hinge settings

            ' Runs after the pickup, so the rows are built once every record holds its final
            ' values.
            FillItemList()

            ' The default text is passed through GetTranslation; the remaining lines stay empty
            ' until a hinge is chosen.
            _CurrentHingeInfoLine1 = GetTranslation("No hinge is currently selected")
            _CurrentHingeInfoLine2 = ""
            _CurrentHingeInfoLine3 = ""

            _ExistingHingeAssignsInfoLine1 = ""
            _ExistingHingeAssignsInfoLine2 = ""
            _ExistingHingeAssignsInfoLine3 = ""

            ' Fills the existing-assignment lines after they have been cleared above.
            SetExistingHingeAssignsInfo()

            ' With rows present, the first one is selected through the property so its setter
            ' logic runs. An empty list writes -1 straight to the field, so no row selection is
            ' attempted.
            If _ItemList.Count > 0 Then
                SelectedRowIndex = 0
            Else
                _SelectedRowIndex = -1
            End If

            ' Handlers are attached only now, after all initial state is built, so setup changes
            ' do not trigger them.
            AddHandler _ItemList.CollectionChanged, AddressOf ItemList_CollectionChanged
            AddHandler Events.HingePropertiesChanged, AddressOf HingePropertiesChanged

            ' Created last, so the view binds to fully initialized state.
            CreateView(ViewEnum.AssignFrameHinges, Nothing)

        End Sub

#Region " UI Properties "


        ''' <summary>
        ''' The setter replaces the collection without raising a change notification.
        ''' </summary>
        Public Property ItemList As ObservableCollection(Of cFrameHingeAssignRow)
            Get
                Return _ItemList
            End Get
            Set(value As ObservableCollection(Of cFrameHingeAssignRow))
                _ItemList = value
            End Set
        End Property

        Public ReadOnly Property DefinedHingesExist As Boolean
            Get
                Return _DefinedHingesExist
            End Get
        End Property

        ''' <summary>
        ''' Each read returns a new copy, so callers cannot change the internal list, and two reads
        ''' never return the same instance.
        ''' </summary>
        Public ReadOnly Property HingeNameList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _HingeNameList.Count - 1
                    list.Add(_HingeNameList(i))
                Next
                Return list
            End Get
        End Property
        ''' <summary>
        ''' Unlike the per-distribution name setters, this one only stores the value. It runs no
        ''' selection routine and sends no notification.
        ''' </summary>
        Public Property SelectedHingeName As String
            Get
                Return _SelectedHingeName
            End Get
            Set(value As String)
                _SelectedHingeName = value
            End Set
        End Property

        Public ReadOnly Property HingeNameListForNonlinearBeamColumn As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _HingeNameListForNonlinearBeamColumn.Count - 1
                    list.Add(_HingeNameListForNonlinearBeamColumn(i))
                Next
                Return list
            End Get
        End Property

        Public ReadOnly Property HingeNameListForOtherSpecialHinges As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _HingeNameListForOtherSpecialHinges.Count - 1
                    list.Add(_HingeNameListForOtherSpecialHinges(i))
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' The field is stored before SelectHingeForNonlinearBeamColumn runs, so that routine sees
        ''' the new name.
        ''' </summary>
        Public Property SelectedHingeNameForNonlinearBeamColumn As String
            Get
                Return _SelectedHingeNameForNonlinearBeamColumn
            End Get
            Set(value As String)
                _SelectedHingeNameForNonlinearBeamColumn = value
                SelectHingeForNonlinearBeamColumn()
            End Set
        End Property

        ''' <summary>
        ''' This follows the same pattern: store the name, then run the matching selection routine.
        ''' </summary>
        Public Property SelectedHingeNameForDistributedPlasticity As String
            Get
                Return _SelectedHingeNameForDistributedPlasticity
            End Get
            Set(value As String)
                _SelectedHingeNameForDistributedPlasticity = value
                SelectHingeForDistributedPlasticity()
            End Set
        End Property

        Public Property SelectedHingeNameForEqualSpacing As String
            Get
                Return _SelectedHingeNameForEqualSpacing
            End Get
            Set(value As String)
                _SelectedHingeNameForEqualSpacing = value
                SelectHingeForEqualSpacing()
            End Set
        End Property

        Public Property SelectedHingeNameForContinuousSpringSupport As String
            Get
                Return _SelectedHingeNameForContinuousSpringSupport
            End Get
            Set(value As String)
                _SelectedHingeNameForContinuousSpringSupport = value
                SelectHingeForContinuousSpringSupport()
            End Set
        End Property

        ''' <summary>
        ''' This setter changes only the enum. The description string is not updated, so only
        ''' SelectedLocationType keeps the two in step.
        ''' </summary>
        Public Property LocationType As eLocationType
            Get
                Return _LocationType
            End Get
            Set(value As eLocationType)
                _LocationType = value
            End Set
        End Property

        Public ReadOnly Property LocationTypeList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _LocationTypeList.Count - 1
                    list.Add(_LocationTypeList(i))
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Converts the chosen description back into _LocationType. It then notifies
        ''' LocationTypeIsRelative, whose value depends on that enum.
        ''' </summary>
        Public Property SelectedLocationType As String
            Get
                Return _SelectedLocationType
            End Get
            Set(value As String)
                _SelectedLocationType = value

                _LocationType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLocationType), _SelectedLocationType), eLocationType)
                ' The property name is taken from a lambda rather than a string literal, so
                ' renaming LocationTypeIsRelative keeps this notification valid.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Boolean)(Function(obj) obj.LocationTypeIsRelative))
            End Set
        End Property

        ''' <summary>
        ''' As with LocationType, this setter leaves _SelectedLengthOverwriteType unchanged.
        ''' </summary>
        Public Property LengthOverwriteType As eLengthOverwriteType
            Get
                Return _LengthOverwriteType
            End Get
            Set(value As eLengthOverwriteType)
                _LengthOverwriteType = value
            End Set
        End Property

        Public ReadOnly Property LengthOverwriteTypeList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _LengthOverwriteTypeList.Count - 1
                    list.Add(_LengthOverwriteTypeList(i))
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Picking a description resets the enum. It then raises notifications for all four Boolean
        ''' views of it, so each bound control re-reads its enabled or visible state.
        ''' </summary>
        Public Property SelectedLengthOverwriteType As String
            Get
                Return _SelectedLengthOverwriteType
            End Get
            Set(value As String)
                _SelectedLengthOverwriteType = value
                _LengthOverwriteType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLengthOverwriteType), _SelectedLengthOverwriteType), eLengthOverwriteType)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Boolean)(Function(obj) obj.LengthOverwriteTypeIsRelative))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Boolean)(Function(obj) obj.LengthOverwriteTypeIsAbsolute))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Boolean)(Function(obj) obj.LengthOverwriteTypeIsNotRelative))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Boolean)(Function(obj) obj.LengthOverwriteTypeIsNotAbsolute))
            End Set
        End Property

        ''' <summary>
        ''' This setter writes the enum only; _SelectedSaveIndividualFiberResponse is not changed
        ''' here.
        ''' </summary>
        Public Property SaveIndividualFiberResponse As eSaveIndividualFiberResponse
            Get
                Return _SaveIndividualFiberResponse
            End Get
            Set(value As eSaveIndividualFiberResponse)
                _SaveIndividualFiberResponse = value
            End Set
        End Property

        ''' <summary>
        ''' Like the other list getters, this returns a fresh copy on every read.
        ''' </summary>
        Public ReadOnly Property SaveIndividualFiberResponseList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i As Integer = 0 To _SaveIndividualFiberResponseList.Count - 1
                    list.Add(_SaveIndividualFiberResponseList(i))
                Next
                Return list
            End Get
        End Property


#End Region

#Region " Column Info Properties "

        ''' <summary>
        ''' Column descriptors for the grid. Each is a plain field wrapper with no notification, so
        ''' replacing one after binding will not refresh the view by itself.
        ''' </summary>
        Public Property NameInfo As cDataGridColumnInfo
            Get
                Return _NameInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _NameInfo = value
            End Set
        End Property

        Public Property LocationTypeInfo As cDataGridColumnInfo
            Get
                Return _LocationTypeInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _LocationTypeInfo = value
            End Set
        End Property

        Public Property RelativeDistanceInfo As cDataGridColumnInfo
            Get
                Return _RelativeDistanceInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _RelativeDistanceInfo = value
            End Set
        End Property

        Public Property AbsoluteDistanceInfo As cDataGridColumnInfo
            Get
                Return _AbsoluteDistanceInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _AbsoluteDistanceInfo = value
            End Set
        End Property

        Public Property LengthOverwriteTypeInfo As cDataGridColumnInfo
            Get
                Return _LengthOverwriteTypeInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _LengthOverwriteTypeInfo = value
            End Set
        End Property

        Public Property RelativeLengthInfo As cDataGridColumnInfo
            Get
                Return _RelativeLengthInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _RelativeLengthInfo = value
            End Set
        End Property

        Public Property AbsoluteLengthInfo As cDataGridColumnInfo
            Get
                Return _AbsoluteLengthInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _AbsoluteLengthInfo = value
            End Set
        End Property

        Public Property SaveIndividualFiberResponseInfo As cDataGridColumnInfo
            Get
                Return _SaveIndividualFiberResponseInfo
            End Get
            Set(value As cDataGridColumnInfo)
                _SaveIndividualFiberResponseInfo = value
            End Set
        End Property

#End Region


    End Class

End Namespace
