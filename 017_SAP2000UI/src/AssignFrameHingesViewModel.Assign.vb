Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports CSIMDIForm.SAP2000Form
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
    ' The rest of the Assign Frame Hinges dialog: the options the form binds to, the hinge lists and
    ' the grid, and how OK/Apply hand the hinge assignment to the program.
    Partial Public Class AssignFrameHingesViewModel

#Region " Options "

        Public Property DistributionOption As eDistributionOption
            Get
                Return _DistributionOption
            End Get
            Set(value As eDistributionOption)
                ' The field is stored before FillItemList runs because FillItemList calls
                ' CurrentAssignment, which picks the assignment by _DistributionOption. In the
                ' other order the grid would be rebuilt for the previous option. ItemList is
                ' announced only after it has been refilled.
                _DistributionOption = value
                OnPropertyChanged(NameOf(DistributionOption))
                FillItemList()
                OnPropertyChanged(NameOf(ItemList))
            End Set
        End Property

        Public Property IntegrationType As eIntegrationType
            Get
                Return _IntegrationType
            End Get
            Set(value As eIntegrationType)
                ' This setter and the option setters below it only store the value and announce
                ' their own name. None of them refills ItemList, so the grid depends on the
                ' distribution option alone.
                _IntegrationType = value
                OnPropertyChanged(NameOf(IntegrationType))
            End Set
        End Property

        Public Property SpacingType As eSpacingType
            Get
                Return _SpacingType
            End Get
            Set(value As eSpacingType)
                _SpacingType = value
                OnPropertyChanged(NameOf(SpacingType))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Length)>
        Public Property ExpectedHingeLength As cValueDouble
            Get
                Return _ExpectedHingeLength
            End Get
            Set(value As cValueDouble)
                ' The absolute and relative expected lengths sit in separate fields, and neither
                ' setter touches the other. Switching IsRelativeExpectedHingeLength therefore
                ' keeps both values.
                _ExpectedHingeLength = value
                OnPropertyChanged(NameOf(ExpectedHingeLength))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
        Public Property ExpectedHingeLengthRelative As cValueDouble
            Get
                Return _ExpectedHingeLengthRelative
            End Get
            Set(value As cValueDouble)
                _ExpectedHingeLengthRelative = value
                OnPropertyChanged(NameOf(ExpectedHingeLengthRelative))
            End Set
        End Property

        Public Property IsRelativeExpectedHingeLength As Boolean
            Get
                Return _IsRelativeExpectedHingeLength
            End Get
            Set(value As Boolean)
                _IsRelativeExpectedHingeLength = value
                OnPropertyChanged(NameOf(IsRelativeExpectedHingeLength))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Length)>
        Public Property MaximumSpacing As cValueDouble
            Get
                Return _MaximumSpacing
            End Get
            Set(value As cValueDouble)
                _MaximumSpacing = value
                OnPropertyChanged(NameOf(MaximumSpacing))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.UNITLESS)>
        Public Property NumberOfHinges As cValueInteger
            Get
                Return _NumberOfHinges
            End Get
            Set(value As cValueInteger)
                _NumberOfHinges = value
                OnPropertyChanged(NameOf(NumberOfHinges))
            End Set
        End Property

        Public Property IsHingesAtTwoEnds As Boolean
            Get
                Return _IsHingesAtTwoEnds
            End Get
            Set(value As Boolean)
                _IsHingesAtTwoEnds = value
                OnPropertyChanged(NameOf(IsHingesAtTwoEnds))
            End Set
        End Property

        Public Property IsSaveNonlinearBeamColumn As Boolean
            Get
                Return _IsSaveNonlinearBeamColumn
            End Get
            Set(value As Boolean)
                ' The four IsSave flags are copied into their Saved fields by SaveSharedData. The
                ' four IsSelectedHingeFor...Auto flags below are not copied there.
                _IsSaveNonlinearBeamColumn = value
                OnPropertyChanged(NameOf(IsSaveNonlinearBeamColumn))
            End Set
        End Property

        Public Property IsSaveDistributedPlasticity As Boolean
            Get
                Return _isSaveDistributedPlasticity
            End Get
            Set(value As Boolean)
                _isSaveDistributedPlasticity = value
                OnPropertyChanged(NameOf(IsSaveDistributedPlasticity))
            End Set
        End Property

        Public Property IsSaveEqualSpacing As Boolean
            Get
                Return _IsSaveEqualSpacing
            End Get
            Set(value As Boolean)
                _IsSaveEqualSpacing = value
                OnPropertyChanged(NameOf(IsSaveEqualSpacing))
            End Set
        End Property

        Public Property IsSaveContinuousSpringSupport As Boolean
            Get
                Return _IsSaveContinuousSpringSupport
            End Get
            Set(value As Boolean)
                _IsSaveContinuousSpringSupport = value
                OnPropertyChanged(NameOf(IsSaveContinuousSpringSupport))
            End Set
        End Property

        Public Property IsSelectedHingeForNonlinearBeamColumnAuto As Boolean
            Get
                Return _IsSelectedHingeForNonlinearBeamColumnAuto
            End Get
            Set(value As Boolean)
                _IsSelectedHingeForNonlinearBeamColumnAuto = value
                OnPropertyChanged(NameOf(IsSelectedHingeForNonlinearBeamColumnAuto))
            End Set
        End Property

        Public Property IsSelectedHingeForDistributedPlasticityAuto As Boolean
            Get
                Return _IsSelectedHingeForDistributedPlasticityAuto
            End Get
            Set(value As Boolean)
                _IsSelectedHingeForDistributedPlasticityAuto = value
                OnPropertyChanged(NameOf(IsSelectedHingeForDistributedPlasticityAuto))
            End Set
        End Property

        Public Property IsSelectedHingeForEqualSpacingAuto As Boolean
            Get
                Return _IsSelectedHingeForEqualSpacingAuto
            End Get
            Set(value As Boolean)
                _IsSelectedHingeForEqualSpacingAuto = value
                OnPropertyChanged(NameOf(IsSelectedHingeForEqualSpacingAuto))
            End Set
        End Property

        Public Property IsSelectedHingeForContinuousSpringSupportAuto As Boolean
            Get
                Return _IsSelectedHingeForContinuousSpringSupportAuto
            End Get
            Set(value As Boolean)
                _IsSelectedHingeForContinuousSpringSupportAuto = value
                OnPropertyChanged(NameOf(IsSelectedHingeForContinuousSpringSupportAuto))
            End Set
        End Property

        Public ReadOnly Property LocationTypeIsRelative As Boolean
            Get
                ' This compares _LocationType, while the grid row and SaveSharedData use
                ' _SelectedLocationType. These read-only flags have no setter, so they change only
                ' when their fields change.
                Return _LocationType = eLocationType.RelativeToClearLength
            End Get
        End Property

        Public ReadOnly Property LengthOverwriteTypeIsRelative As Boolean
            Get
                Return _LengthOverwriteType = eLengthOverwriteType.Relative
            End Get
        End Property

        Public ReadOnly Property LengthOverwriteTypeIsNotRelative As Boolean
            Get
                ' This is the plain negation. For a value that is neither Relative nor Absolute,
                ' both LengthOverwriteTypeIsNotRelative and LengthOverwriteTypeIsNotAbsolute are
                ' true.
                Return Not LengthOverwriteTypeIsRelative
            End Get
        End Property

        Public ReadOnly Property LengthOverwriteTypeIsAbsolute As Boolean
            Get
                Return _LengthOverwriteType = eLengthOverwriteType.Absolute
            End Get
        End Property

        Public ReadOnly Property LengthOverwriteTypeIsNotAbsolute As Boolean
            Get
                Return Not LengthOverwriteTypeIsAbsolute
            End Get
        End Property

#End Region

#Region " Selected hinges "

        ''' <summary>
        ''' The text shown for the hinge of an assignment: None, Auto, or the defined hinge's name.
        ''' </summary>
        Private Shared Function HingeLabel(ByVal oneHinge As S_Hinge) As String
            ' ipropass is used as an index into HingeProp from 1 to NumberHingeProps, and this
            ' test comes first, so a defined hinge beats Auto. The alive flag is not checked. For
            ' example, ipropass 0 with AutoHingeType 0 gives "Auto", and ipropass 0 with
            ' AutoHingeType -1 gives "None".
            If oneHinge.ipropass > 0 AndAlso oneHinge.ipropass <= SAPData.NumberHingeProps Then Return SAPData.HingeProp(oneHinge.ipropass).name
            If oneHinge.AutoHingeType >= 0 Then Return "Auto"
            Return "None"
        End Function

        Public ReadOnly Property SelectedHingeLabelForNonlinearBeamColumn As String
            Get
                ' Each of the four label properties reads its own distribution's assignment,
                ' whatever the current DistributionOption is.
                Return HingeLabel(_FrameHingeAssignForNonlinearBeamColumn.OneHinge)
            End Get
        End Property

        Public ReadOnly Property SelectedHingeLabelForDistributedPlasticity As String
            Get
                Return HingeLabel(_FrameHingeAssignForDistributedPlasticity.OneHinge)
            End Get
        End Property

        Public ReadOnly Property SelectedHingeLabelForEqualSpacing As String
            Get
                Return HingeLabel(_FrameHingeAssignForEqualSpacing.OneHinge)
            End Get
        End Property

        Public ReadOnly Property SelectedHingeLabelForContinuousSpringSupport As String
            Get
                Return HingeLabel(_FrameHingeAssignForContinuousSpringSupport.OneHinge)
            End Get
        End Property

        ''' <summary>
        ''' The defined hinge names: all live hinges for user-defined rows, and None/Auto followed by
        ''' the hinges each special distribution may use.
        ''' </summary>
        Private Sub SetDefinedHingeList()
            ' All four lists are cleared first, so repeated calls do not add duplicates. The two
            ' special lists then start with "None" at index 0 and "Auto" at index 1.
            _DefinedHingeList.Clear()
            _HingeNameList.Clear()
            _HingeNameListForNonlinearBeamColumn.Clear()
            _HingeNameListForOtherSpecialHinges.Clear()
            _HingeNameListForNonlinearBeamColumn.AddRange({"None", "Auto"})
            _HingeNameListForOtherSpecialHinges.AddRange({"None", "Auto"})
            For i As Integer = 1 To SAPData.NumberHingeProps
                ' Dead hinge properties are skipped, so list positions need not match HingeProp
                ' indices. For example, if index 2 of three is dead, the second list name is the
                ' property at index 3.
                If SAPData.HingeProp(i).alive Then
                    _DefinedHingeList.Add(SAPData.HingeProp(i).name)
                    _HingeNameList.Add(SAPData.HingeProp(i).name)
                    _HingeNameListForOtherSpecialHinges.Add(SAPData.HingeProp(i).name)
                    ' A scratch hinge with only ipropass set lets IsValidNonlinearBeamColumnHinge
                    ' judge the property by its index. Any hinge it rejects still appears in the
                    ' list for the other special hinges.
                    Dim oneHinge As S_Hinge = Nothing
                    oneHinge.ipropass = i
                    If IsValidNonlinearBeamColumnHinge(oneHinge) Then _HingeNameListForNonlinearBeamColumn.Add(SAPData.HingeProp(i).name)
                End If
            Next
            _DefinedHingesExist = _DefinedHingeList.Count > 0
            ' The current selection is kept if it is still listed. Otherwise it moves to the first
            ' name, or to "" when no live hinge exists. For example, with "H3" deleted and the
            ' list H1, H2, the selection becomes "H1".
            If Not _HingeNameList.Contains(_SelectedHingeName) Then _SelectedHingeName = If(_HingeNameList.Count > 0, _HingeNameList(0), "")
            OnPropertyChanged(NameOf(HingeNameList))
            OnPropertyChanged(NameOf(DefinedHingesExist))
        End Sub

        Private Sub HingePropertiesChanged()
            ' The callback receives SAPData's count and array before the lists and the grid are
            ' rebuilt from SAPData. This order must hold for the rebuild to see anything the
            ' callback changes.
            CallBackDefinitions.GetHingeProps.Invoke(SAPData.NumberHingeProps, SAPData.HingeProp)
            SetDefinedHingeList()
            FillItemList()
            OnPropertyChanged(NameOf(ItemList))
        End Sub

#End Region

#Region " Grid "

        ''' <summary>
        ''' One row for the hinge of the assignment of the chosen distribution.
        ''' </summary>
        Private Sub FillItemList()
            ' The list is created on first use and always cleared, so it holds at most one row. A
            ' row is added only if the current assignment has a positive ipropass or an
            ' AutoHingeType of 0 or more.
            If _ItemList Is Nothing Then _ItemList = New ObservableCollection(Of cFrameHingeAssignRow)
            _ItemList.Clear()
            Dim assign As S_FrameHingeAssign = CurrentAssignment()
            If assign.OneHinge.ipropass > 0 OrElse assign.OneHinge.AutoHingeType >= 0 Then
                ' The position column comes from _SelectedLocationType and the first DOF column
                ' from HingeLabel. The other DOF and force columns are left empty.
                _ItemList.Add(New cFrameHingeAssignRow With {.HingeNumber = 1, .TranslatedHingePosition = _SelectedLocationType, .HingeGenDof1 = HingeLabel(assign.OneHinge), .HingeGenDof2 = "", .HingeGenFc1 = "", .HingeGenFc2 = ""})
            End If
        End Sub

        Private Sub ItemList_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            ' Each change to the collection, including the Clear and Add in FillItemList, only
            ' re-announces ReasonApplyButtonIsDisabled through UpdateApply.
            UpdateApply()
        End Sub

        Public Property SelectedRowIndex As Integer
            Get
                Return _SelectedRowIndex
            End Get
            Set(value As Integer)
                ' The index is stored before SetCurrentHingeInfo runs, because that method reads
                ' _SelectedRowIndex to pick the row it describes.
                _SelectedRowIndex = value
                OnPropertyChanged(NameOf(SelectedRowIndex))
                SetCurrentHingeInfo()
            End Set
        End Property

        Public ReadOnly Property CurrentHingeInfoLine1 As String
            Get
                Return _CurrentHingeInfoLine1
            End Get
        End Property

        Public ReadOnly Property CurrentHingeInfoLine2 As String
            Get
                Return _CurrentHingeInfoLine2
            End Get
        End Property

        Public ReadOnly Property CurrentHingeInfoLine3 As String
            Get
                Return _CurrentHingeInfoLine3
            End Get
        End Property

        ''' <summary>
        ''' Describes the hinge of the selected row.
        ''' </summary>
        Public Sub SetCurrentHingeInfo()
            If _ItemList Is Nothing OrElse _SelectedRowIndex < 0 OrElse _SelectedRowIndex >= _ItemList.Count Then
                _CurrentHingeInfoLine1 = GetTranslation("No hinge is currently selected")
                _CurrentHingeInfoLine2 = ""
                _CurrentHingeInfoLine3 = ""
            Else
                Dim row As cFrameHingeAssignRow = _ItemList(_SelectedRowIndex)
                ' The pattern is translated before String.Format runs, so the translated text must
                ' keep the {0} and {1} placeholders.
                _CurrentHingeInfoLine1 = String.Format(GetTranslation("Hinge {0}: {1}"), row.HingeNumber, row.HingeGenDof1)
                _CurrentHingeInfoLine2 = row.TranslatedHingePosition
                _CurrentHingeInfoLine3 = ""
            End If
            OnPropertyChanged(NameOf(CurrentHingeInfoLine1))
            OnPropertyChanged(NameOf(CurrentHingeInfoLine2))
            OnPropertyChanged(NameOf(CurrentHingeInfoLine3))
        End Sub

        ''' <summary>
        ''' Describes the hinges already assigned to the one selected frame, if any.
        ''' </summary>
        Private Sub SetExistingHingeAssignsInfo()
            ' With zero frames or more than one frame selected, the method returns before any line
            ' is set. The three info lines then keep their earlier text, and this method announces
            ' no change.
            If SAPData.NumberSelectedFrameObjects <> 1 Then Exit Sub
            Dim hasAssign As Boolean
            Dim assign As New S_FrameHingeAssign
            ' hasAssign and assign are handed to the callback, which is expected to fill them.
            ' Only its reported hasAssign value picks the branch.
            CallBackDefinitions.FrameHingeAssignmentForForm.Invoke(hasAssign, assign)
            If hasAssign Then
                _ExistingHingeAssignsInfoLine1 = GetTranslation("The selected frame has hinges assigned")
                _ExistingHingeAssignsInfoLine2 = HingeLabel(assign.OneHinge)
            Else
                _ExistingHingeAssignsInfoLine1 = GetTranslation("The selected frame has no hinges assigned")
                _ExistingHingeAssignsInfoLine2 = ""
            End If
            _ExistingHingeAssignsInfoLine3 = ""
        End Sub

#End Region

#Region " Assignment "

        ''' <summary>
        ''' The assignment of the chosen distribution option.
        ''' </summary>
        Private Function CurrentAssignment() As S_FrameHingeAssign
            ' Any option not listed here, including a default value, falls back to
            ' _FrameHingeAssign.
            Select Case _DistributionOption
                Case eDistributionOption.NonlinearBeamColumn
                    Return _FrameHingeAssignForNonlinearBeamColumn
                Case eDistributionOption.DistributedPlasticity
                    Return _FrameHingeAssignForDistributedPlasticity
                Case eDistributionOption.EqualSpacing
                    Return _FrameHingeAssignForEqualSpacing
                Case eDistributionOption.ContinuousSpringSupport
                    Return _FrameHingeAssignForContinuousSpringSupport
                Case Else
                    Return _FrameHingeAssign
            End Select
        End Function

        Protected Overrides Function NumberSelectedObjects() As Integer
            ' Only frame objects are counted, not other selected object types.
            Return SAPData.NumberSelectedFrameObjects
        End Function

        Protected Overrides Sub SaveSharedData()
            ' Only choices and flags are stored here. ExpectedHingeLength,
            ' ExpectedHingeLengthRelative, MaximumSpacing, NumberOfHinges and the Auto flags are
            ' not copied into Saved fields.
            SavedDistributionOption = _DistributionOption
            SavedSelectedHingeName = _SelectedHingeName
            SavedSelectedLocationType = _SelectedLocationType
            SavedSelectedLengthOverwriteType = _SelectedLengthOverwriteType
            SavedSaveIndividualFiberResponse = _SelectedSaveIndividualFiberResponse
            SavedIntegrationType = _IntegrationType
            SavedSpacingType = _SpacingType
            SavedIsHingesAtTwoEnds = _IsHingesAtTwoEnds
            SavedIsRelativeExpectedHingeLength = _IsRelativeExpectedHingeLength
            SavedIsSaveNonlinearBeamColumn = _IsSaveNonlinearBeamColumn
            SavedisSaveDistributedPlasticity = _isSaveDistributedPlasticity
            SavedIsSaveEqualSpacing = _IsSaveEqualSpacing
            SavedIsSaveContinuousSpringSupport = _IsSaveContinuousSpringSupport
            SavedApplyOption = _ApplyOption
        End Sub

        Protected Overrides Sub UpdateApply()
            ' The only effect is to announce ReasonApplyButtonIsDisabled, so the reason text is
            ' re-read by whatever is bound to it.
            OnPropertyChanged(NameOf(ReasonApplyButtonIsDisabled))
        End Sub

        ''' <summary>
        ''' Hands the assignment of the chosen distribution option to the program.
        ''' </summary>
        Protected Overrides Sub DoApplyCallBack()
            ' Shared data is saved before the assignment is handed over, so the Saved fields
            ' already hold these choices while the callback runs.
            SaveSharedData()
            ' The assignment for the current option is cloned and marked with that option. For
            ' example, EqualSpacing takes _FrameHingeAssignForEqualSpacing and sets
            ' HingeDistributionType to EqualSpacing. A further Clone is stored in
            ' SavedFrameHingeAssign before AssignFrameHingeProperties receives assign.
            Dim assign As S_FrameHingeAssign = CurrentAssignment().Clone()
            assign.HingeDistributionType = _DistributionOption
            SavedFrameHingeAssign = assign.Clone()
            CallBackDefinitions.AssignFrameHingeProperties.Invoke(assign, _ApplyOption)
        End Sub

#End Region

    End Class
End Namespace
