' Manages hinge choice and conversion for a frame hinge assignment dialog across four distribution
' options, each kept in its own record (_FrameHingeAssignFor...). The SelectHingeFor methods turn
' the name picked for an option ("None", "Auto" or a hinge property name) into that record's
' OneHinge. For "Auto" they open the auto-hinge form through CallBackDefinitions, and the
' ModifyAutoHingeFor methods reopen that form on a hinge already held. ConvertToUserDefined pushes
' the dialog's pending fields into the active option's record, passes a clone to the conversion
' callback and, on success, makes the result the user-defined assignment and refreshes the grid.
' The read-only properties supply translated tooltip and disabled-reason text for the view.
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI.ViewModelBase
Imports CSIMDIForm

Namespace SAP2000UI
    Partial Public Class AssignFrameHingesViewModel
        Inherits ViewModelBaseAssign

#Region "Private variables"

#Region "A collection of the 'Exposed Frame Hinge Assign Row' objects to be displayed in the CustomDataGrid"

#End Region

#Region "Data for the Hinge at the End of the Frame Object for Nonlinear Beam/Column"

#End Region

#Region "Data for the Hinge at the Distributed Plasticity of the Frame Object"

#End Region

#Region "Data for the Hinge at the Equal Spacing of the Frame Object"

#End Region

#Region "Data for the Hinge at the Continuous Spring Support of the Frame Object"

#End Region

#Region "Data for Expected Length Major or Relative Option"

#End Region

#Region "Data for Save Options"

#End Region

#Region "Data for Equal Spacing Option"

#End Region

#End Region

#Region "Private methods"

#Region "Convert to User Defined Hinge"

        ''' <summary>
        ''' Works in two passes over _DistributionOption: the first copies dialog values into the
        ''' active option's record and decides whether conversion may go ahead, and the second picks
        ''' that record to clone. After a successful callback, the converted hinge replaces
        ''' _FrameHingeAssign and the row list, selection and info lines are rebuilt and announced
        ''' in that order.
        ''' </summary>
        Private Sub ConvertToUserDefined()
            Dim oneHinge As New SAP2000Form.S_FrameHingeAssign
            Dim isSuccess As Boolean
            ' Stays False unless _DistributionOption is one of the four options handled below and
            ' its hinge check passes. Any other option, such as UserDefined itself, therefore ends
            ' at the warning message.
            Dim isOk As Boolean = False
            ' Pass one stores the current dialog values in the record, so the clone taken in pass
            ' two carries them even if the user never reselected a hinge after editing these
            ' fields.
            Select Case _DistributionOption
                Case eDistributionOption.NonlinearBeamColumn
                    If _HingeIsSelectedForNonlinearBeamColumn Then
                        ' Both length forms are stored. IsRelativeExpectedHingeLength records
                        ' which of the two applies.
                        _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLength = _ExpectedHingeLength.Value
                        _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLengthRelative = _ExpectedHingeLengthRelative.Value
                        _FrameHingeAssignForNonlinearBeamColumn.IsRelativeExpectedHingeLength = _IsRelativeExpectedHingeLength
                        _FrameHingeAssignForNonlinearBeamColumn.OneHinge.bSaveFiberResults = _IsSaveNonlinearBeamColumn
                        isOk = True
                    End If
                Case eDistributionOption.DistributedPlasticity
                    If _HingeIsSelectedForDistributedPlasticity Then
                        _FrameHingeAssignForDistributedPlasticity.IntegrationType = _IntegrationType
                        _FrameHingeAssignForDistributedPlasticity.OneHinge.bSaveFiberResults = _isSaveDistributedPlasticity
                        isOk = True
                    End If
                Case eDistributionOption.EqualSpacing
                    If _HingeIsSelectedForEqualSpacing Then
                        _FrameHingeAssignForEqualSpacing.SpacingType = _SpacingType
                        _FrameHingeAssignForEqualSpacing.MaxSpacing = _MaximumSpacing.Value
                        _FrameHingeAssignForEqualSpacing.NumberOfHinges = _NumberOfHinges.Value
                        _FrameHingeAssignForEqualSpacing.IsHingesAtTwoEnds = _IsHingesAtTwoEnds
                        _FrameHingeAssignForEqualSpacing.OneHinge.bSaveFiberResults = _IsSaveEqualSpacing
                        isOk = True
                    End If
                Case eDistributionOption.ContinuousSpringSupport
                    ' This option has no hinge-selected flag in this method, so isOk is set with
                    ' no selection check.
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge.bSaveFiberResults = _IsSaveContinuousSpringSupport
                    isOk = True
            End Select
            ' Leaves every record but the one just updated untouched and does not call the
            ' conversion callback.
            If Not isOk Then
                cPgmMsgBox.Display(GetTranslation("A hinge must be selected from the available hinges in the Frame Hinge Assignment Data area before a conversion can be done!"), MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
            ' Pass two is reached only for one of the four handled options, so oneHinge is always
            ' replaced here by a clone of the active record before the callback sees it.
            Select Case _DistributionOption
                Case eDistributionOption.NonlinearBeamColumn
                    oneHinge = _FrameHingeAssignForNonlinearBeamColumn.Clone()
                Case eDistributionOption.DistributedPlasticity
                    oneHinge = _FrameHingeAssignForDistributedPlasticity.Clone()
                Case eDistributionOption.EqualSpacing
                    oneHinge = _FrameHingeAssignForEqualSpacing.Clone()
                Case eDistributionOption.ContinuousSpringSupport
                    oneHinge = _FrameHingeAssignForContinuousSpringSupport.Clone()
            End Select
            ' isSuccess starts as the Boolean default False and is read only after the callback.
            ' If the callback leaves it unset, the conversion is treated as failed and
            ' _FrameHingeAssign keeps its old value.
            CallBackDefinitions.ConvertToUserDefinedHinge(oneHinge, isSuccess)
            If Not isSuccess Then
                cPgmMsgBox.Display(GetTranslation("The conversion was not successful!"), MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
            ' The clone returned by the callback becomes the main assignment and is retyped as
            ' UserDefined. The option is then set through the DistributionOption property rather
            ' than the field, so whatever that property does on change runs too.
            _FrameHingeAssign = oneHinge.Clone
            _FrameHingeAssign.HingeDistributionType = eDistributionOption.UserDefined
            DistributionOption = _FrameHingeAssign.HingeDistributionType
            ' ItemList is rebuilt from the new _FrameHingeAssign before it is announced, so
            ' bindings read the converted rows.
            FillItemList()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, ObservableCollection(Of cFrameHingeAssignRow))(Function(obj) obj.ItemList))
            ' The first row is selected when rows exist, else -1. For example, three rows give
            ' index 0 and an empty list gives -1.
            Dim index As Integer = -1
            If _ItemList.Count > 0 Then
                index = 0
            End If
            Me.SelectedRowIndex = index
            ' These notifications are raised after SelectedRowIndex is set, so bindings re-read
            ' the info lines with the new selection already in place.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, Integer)(Function(obj) obj.SelectedRowIndex))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.CurrentHingeInfoLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.CurrentHingeInfoLine2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.CurrentHingeInfoLine3))
        End Sub

#End Region

#Region "Select A Hinge"

        ''' <summary>
        ''' Applies the name chosen for the Nonlinear Beam/Column option to its record. "None"
        ''' clears the hinge, "Auto" edits an auto hinge in a form, and any other name is looked up
        ''' as a hinge property. The expected hinge lengths are stored in the Auto-accepted and
        ''' named branches only, not for "None".
        ''' </summary>
        Private Sub SelectHingeForNonlinearBeamColumn()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean
            Dim iprop As Integer

            ' When a view is attached and fails ValidateView, nothing in the record changes and no
            ' label notification is raised.
            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If

            ' Reset first: only an accepted Auto form sets this back to True, so "None", a named
            ' hinge or a cancelled form all leave it False.
            Me.IsSelectedHingeForNonlinearBeamColumnAuto = False

            ' Copied before the branches. Afterwards the named branch passes OneHinge to
            ' GetDefaultHinge, and the Auto branch replaces OneHinge with the form's result, which
            ' carries its own copy of the flag.
            _FrameHingeAssignForNonlinearBeamColumn.OneHinge.bSaveFiberResults = Me.IsSaveNonlinearBeamColumn

            ' ipropass 0 with AutoHingeType None fails IsValidNonlinearBeamColumnHinge, so a later
            ' "Auto" choice starts from the default hinge, not from this one.
            If _SelectedHingeNameForNonlinearBeamColumn = "None" Then
                _FrameHingeAssignForNonlinearBeamColumn.OneHinge.ipropass = 0
                _FrameHingeAssignForNonlinearBeamColumn.OneHinge.AutoHingeType = eAutoHingeType.None
            ElseIf _SelectedHingeNameForNonlinearBeamColumn = "Auto" Then
                ' The form opens on a default hinge with M3S2 auto type, unless the record already
                ' holds a hinge that passes the nonlinear beam/column check. In that case a clone
                ' of it is shown, so earlier edits reappear.
                oneHinge = New SAP2000Form.S_Hinge
                CallBackDefinitions.GetDefaultHinge(oneHinge)
                oneHinge.AutoHingeType = eAutoHingeType.M3S2
                If IsValidNonlinearBeamColumnHinge(_FrameHingeAssignForNonlinearBeamColumn.OneHinge) Then
                    oneHinge = _FrameHingeAssignForNonlinearBeamColumn.OneHinge.Clone
                End If
                ' isCancel is read back from the form. On cancel the record keeps its previous
                ' hinge.
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForNonlinearBeamColumn.OneHinge = oneHinge.Clone
                    ' ipropass 0 marks the accepted hinge as auto. The validators then accept it
                    ' through AutoHingeType > 0 rather than through a property index.
                    _FrameHingeAssignForNonlinearBeamColumn.OneHinge.ipropass = 0
                    _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLength = Me.ExpectedHingeLength.Value
                    _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLengthRelative = Me.ExpectedHingeLengthRelative.Value
                    _FrameHingeAssignForNonlinearBeamColumn.IsRelativeExpectedHingeLength = Me.IsRelativeExpectedHingeLength
                    IsSelectedHingeForNonlinearBeamColumnAuto = True
                End If
            Else
                ' The index from GetIndex is stored as-is. The validators treat only values from 1
                ' to SAPData.NumberHingeProps as a property reference, so any other result later
                ' counts as invalid unless it is 0 with an auto type.
                CallBackDefinitions.GetDefaultHinge(_FrameHingeAssignForNonlinearBeamColumn.OneHinge)
                iprop = CallBackDefinitions.GetIndex("HingeProp", SAPData.NumberHingeProps, _SelectedHingeNameForNonlinearBeamColumn)
                _FrameHingeAssignForNonlinearBeamColumn.OneHinge.ipropass = iprop
                _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLength = Me.ExpectedHingeLength.Value
                _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLengthRelative = Me.ExpectedHingeLengthRelative.Value
                _FrameHingeAssignForNonlinearBeamColumn.IsRelativeExpectedHingeLength = Me.IsRelativeExpectedHingeLength
            End If
            ' Raised on every path past the view check, including "None" and a cancelled form, so
            ' the label always reflects the record.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForNonlinearBeamColumn))
        End Sub

        ''' <summary>
        ''' Same flow as the Nonlinear Beam/Column version, but it stores IntegrationType instead of
        ''' hinge lengths and checks the current hinge with IsValidSpecialHinge, which accepts any
        ''' live hinge property type.
        ''' </summary>
        Private Sub SelectHingeForDistributedPlasticity()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean
            Dim iprop As Integer

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If
            Me.IsSelectedHingeForDistributedPlasticityAuto = False
            _FrameHingeAssignForDistributedPlasticity.OneHinge.bSaveFiberResults = Me.IsSaveDistributedPlasticity

            If _SelectedHingeNameForDistributedPlasticity = "None" Then
                _FrameHingeAssignForDistributedPlasticity.OneHinge.ipropass = 0
                _FrameHingeAssignForDistributedPlasticity.OneHinge.AutoHingeType = eAutoHingeType.None
            ElseIf _SelectedHingeNameForDistributedPlasticity = "Auto" Then
                oneHinge = New SAP2000Form.S_Hinge
                CallBackDefinitions.GetDefaultHinge(oneHinge)
                oneHinge.AutoHingeType = eAutoHingeType.M3S2
                ' Any alive property index or auto hinge qualifies here, so a hinge kept from an
                ' earlier choice is reused regardless of its property type.
                If IsValidSpecialHinge(_FrameHingeAssignForDistributedPlasticity.OneHinge) Then
                    oneHinge = _FrameHingeAssignForDistributedPlasticity.OneHinge.Clone
                End If
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForDistributedPlasticity.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForDistributedPlasticity.OneHinge.ipropass = 0
                    _FrameHingeAssignForDistributedPlasticity.IntegrationType = IntegrationType
                    IsSelectedHingeForDistributedPlasticityAuto = True
                End If
            Else
                CallBackDefinitions.GetDefaultHinge(_FrameHingeAssignForDistributedPlasticity.OneHinge)
                iprop = CallBackDefinitions.GetIndex("HingeProp", SAPData.NumberHingeProps, _SelectedHingeNameForDistributedPlasticity)
                _FrameHingeAssignForDistributedPlasticity.OneHinge.ipropass = iprop
                _FrameHingeAssignForDistributedPlasticity.IntegrationType = IntegrationType
            End If
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForDistributedPlasticity))
        End Sub


        ''' <summary>
        ''' Same flow for Equal Spacing. Both the Auto-accepted and named branches store spacing
        ''' type, maximum spacing, hinge count and the two-ends flag from the dialog into the
        ''' record.
        ''' </summary>
        Private Sub SelectHingeForEqualSpacing()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean
            Dim iprop As Integer

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If

            Me.IsSelectedHingeForEqualSpacingAuto = False
            _FrameHingeAssignForEqualSpacing.OneHinge.bSaveFiberResults = Me.IsSaveEqualSpacing

            If _SelectedHingeNameForEqualSpacing = "None" Then
                _FrameHingeAssignForEqualSpacing.OneHinge.ipropass = 0
                _FrameHingeAssignForEqualSpacing.OneHinge.AutoHingeType = eAutoHingeType.None
            ElseIf _SelectedHingeNameForEqualSpacing = "Auto" Then
                oneHinge = New SAP2000Form.S_Hinge
                CallBackDefinitions.GetDefaultHinge(oneHinge)
                oneHinge.AutoHingeType = eAutoHingeType.M3S2
                If IsValidSpecialHinge(_FrameHingeAssignForEqualSpacing.OneHinge) Then
                    oneHinge = _FrameHingeAssignForEqualSpacing.OneHinge.Clone
                End If
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForEqualSpacing.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForEqualSpacing.OneHinge.ipropass = 0
                    _FrameHingeAssignForEqualSpacing.SpacingType = SpacingType
                    _FrameHingeAssignForEqualSpacing.MaxSpacing = Me.MaximumSpacing.Value
                    _FrameHingeAssignForEqualSpacing.NumberOfHinges = Me.NumberOfHinges.Value
                    _FrameHingeAssignForEqualSpacing.IsHingesAtTwoEnds = IsHingesAtTwoEnds
                    IsSelectedHingeForEqualSpacingAuto = True
                End If

            Else
                CallBackDefinitions.GetDefaultHinge(_FrameHingeAssignForEqualSpacing.OneHinge)
                iprop = CallBackDefinitions.GetIndex("HingeProp", SAPData.NumberHingeProps, _SelectedHingeNameForEqualSpacing)
                _FrameHingeAssignForEqualSpacing.OneHinge.ipropass = iprop
                _FrameHingeAssignForEqualSpacing.SpacingType = SpacingType
                _FrameHingeAssignForEqualSpacing.MaxSpacing = Me.MaximumSpacing.Value
                _FrameHingeAssignForEqualSpacing.NumberOfHinges = Me.NumberOfHinges.Value
                _FrameHingeAssignForEqualSpacing.IsHingesAtTwoEnds = IsHingesAtTwoEnds
            End If
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForEqualSpacing))

        End Sub

        ''' <summary>
        ''' Same flow for Continuous Spring Support, which stores only the hinge itself and its save
        ''' flag, with no extra layout fields.
        ''' </summary>
        Private Sub SelectHingeForContinuousSpringSupport()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean
            Dim iprop As Integer

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If

            Me.IsSelectedHingeForContinuousSpringSupportAuto = False
            _FrameHingeAssignForContinuousSpringSupport.OneHinge.bSaveFiberResults = Me.IsSaveContinuousSpringSupport

            If _SelectedHingeNameForContinuousSpringSupport = "None" Then
                _FrameHingeAssignForContinuousSpringSupport.OneHinge.ipropass = 0
                _FrameHingeAssignForContinuousSpringSupport.OneHinge.AutoHingeType = eAutoHingeType.None
            ElseIf _SelectedHingeNameForContinuousSpringSupport = "Auto" Then
                oneHinge = New SAP2000Form.S_Hinge
                CallBackDefinitions.GetDefaultHinge(oneHinge)
                oneHinge.AutoHingeType = eAutoHingeType.M3S2
                If IsValidSpecialHinge(_FrameHingeAssignForContinuousSpringSupport.OneHinge) Then
                    oneHinge = _FrameHingeAssignForContinuousSpringSupport.OneHinge.Clone
                End If
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge.ipropass = 0
                    IsSelectedHingeForContinuousSpringSupportAuto = True
                End If
            Else
                CallBackDefinitions.GetDefaultHinge(_FrameHingeAssignForContinuousSpringSupport.OneHinge)
                iprop = CallBackDefinitions.GetIndex("HingeProp", SAPData.NumberHingeProps, _SelectedHingeNameForContinuousSpringSupport)
                _FrameHingeAssignForContinuousSpringSupport.OneHinge.ipropass = iprop
            End If
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForContinuousSpringSupport))
        End Sub

        ''' <summary>
        ''' A hinge passes in two cases: ipropass 0 with AutoHingeType above 0, or ipropass from 1
        ''' to SAPData.NumberHingeProps naming an alive property whose type is in the list below.
        ''' For example, with 5 properties, ipropass 6 or -1 returns False without reading
        ''' HingeProp. Nothing is written through the ByRef parameter.
        ''' </summary>
        Private Function IsValidNonlinearBeamColumnHinge(ByRef oneHinge As SAP2000Form.S_Hinge) As Boolean
            Dim isValid As Boolean = False
            If oneHinge.ipropass = 0 Then
                '---check for auto hinge type
                If oneHinge.AutoHingeType > 0 Then
                    isValid = True
                End If
            ElseIf oneHinge.ipropass > 0 AndAlso oneHinge.ipropass <= SAPData.NumberHingeProps Then
                If SAPData.HingeProp(oneHinge.ipropass).alive Then
                    '---fiber hinge types
                    Select Case SAPData.HingeProp(oneHinge.ipropass).type
                        Case eHingeType.Steel2Dand3D, eHingeType.Concrete2Dand3D, eHingeType.AASHTOsteel2D, eHingeType.AASHTOconcrete2D, eHingeType.AASHTOsteel3D,
                         eHingeType.AASHTOconcrete3D, eHingeType.Shear2D, eHingeType.Rubber2D, eHingeType.UserNonlinear2D, eHingeType.Shear3D
                            isValid = True
                        Case Else
                            isValid = False
                    End Select
                End If
            End If
            Return isValid
        End Function
        ''' <summary>
        ''' Same range and alive test as IsValidNonlinearBeamColumnHinge but with no type filter. It
        ''' serves the distributed plasticity, equal spacing and continuous spring support options.
        ''' </summary>
        Private Function IsValidSpecialHinge(ByRef oneHinge As SAP2000Form.S_Hinge) As Boolean
            Dim isValid As Boolean = False
            If oneHinge.ipropass = 0 Then
                '---check for auto hinge type
                If oneHinge.AutoHingeType > 0 Then
                    isValid = True
                End If
            ElseIf oneHinge.ipropass > 0 AndAlso oneHinge.ipropass <= SAPData.NumberHingeProps Then
                If SAPData.HingeProp(oneHinge.ipropass).alive Then
                    isValid = True
                End If
            End If
            Return isValid
        End Function

        ''' <summary>
        ''' Reopens the auto-hinge form on the option's current hinge only when that hinge passes
        ''' the nonlinear beam/column check. Otherwise nothing happens, not even the label
        ''' notification. On OK, it stores the result as an auto hinge (ipropass 0) along with the
        ''' dialog's lengths and save flag.
        ''' </summary>
        Private Sub ModifyAutoHingeForNonlinearBeamColumn()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean

            ' Same view gate as the SelectHingeFor methods: a failed validation leaves the record
            ' untouched.
            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If
            If IsValidNonlinearBeamColumnHinge(_FrameHingeAssignForNonlinearBeamColumn.OneHinge) Then
                oneHinge = New SAP2000Form.S_Hinge
                oneHinge = _FrameHingeAssignForNonlinearBeamColumn.OneHinge.Clone
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForNonlinearBeamColumn.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForNonlinearBeamColumn.OneHinge.ipropass = 0
                    _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLength = Me.ExpectedHingeLength.Value
                    _FrameHingeAssignForNonlinearBeamColumn.ExpectedHingeLengthRelative = Me.ExpectedHingeLengthRelative.Value
                    _FrameHingeAssignForNonlinearBeamColumn.IsRelativeExpectedHingeLength = Me.IsRelativeExpectedHingeLength
                    _FrameHingeAssignForNonlinearBeamColumn.OneHinge.bSaveFiberResults = Me.IsSaveNonlinearBeamColumn
                    IsSelectedHingeForNonlinearBeamColumnAuto = True
                End If
                ' Raised after the form closes whether it was accepted or cancelled, but only when
                ' the hinge was valid enough to open it.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForNonlinearBeamColumn))
            End If
        End Sub

        ''' <summary>
        ''' Distributed Plasticity counterpart. On OK, IntegrationType and the save flag are copied
        ''' into the record again, since the form result replaces OneHinge entirely.
        ''' </summary>
        Private Sub ModifyAutoHingeForDistributedPlasticity()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If
            If IsValidSpecialHinge(_FrameHingeAssignForDistributedPlasticity.OneHinge) Then
                oneHinge = New SAP2000Form.S_Hinge
                oneHinge = _FrameHingeAssignForDistributedPlasticity.OneHinge.Clone
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForDistributedPlasticity.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForDistributedPlasticity.OneHinge.ipropass = 0
                    _FrameHingeAssignForDistributedPlasticity.IntegrationType = IntegrationType
                    _FrameHingeAssignForDistributedPlasticity.OneHinge.bSaveFiberResults = Me.IsSaveDistributedPlasticity
                    IsSelectedHingeForDistributedPlasticityAuto = True
                End If
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForDistributedPlasticity))
            End If
        End Sub
        ''' <summary>
        ''' Equal Spacing counterpart. Unlike SelectHingeForEqualSpacing, it stores only the hinge
        ''' and the save flag and leaves the record's spacing fields as they were.
        ''' </summary>
        Private Sub ModifyAutoHingeForEqualSpacing()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If
            If IsValidSpecialHinge(_FrameHingeAssignForEqualSpacing.OneHinge) Then
                oneHinge = New SAP2000Form.S_Hinge
                oneHinge = _FrameHingeAssignForEqualSpacing.OneHinge.Clone
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForEqualSpacing.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForEqualSpacing.OneHinge.ipropass = 0
                    _FrameHingeAssignForEqualSpacing.OneHinge.bSaveFiberResults = Me.IsSaveEqualSpacing
                    IsSelectedHingeForEqualSpacingAuto = True
                End If
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForEqualSpacing))

            End If
        End Sub
        ''' <summary>
        ''' Continuous Spring Support counterpart. On OK, it stores the hinge as auto with the
        ''' dialog's save flag.
        ''' </summary>
        Private Sub ModifyAutoHingeForContinuousSpringSupport()
            Dim oneHinge As SAP2000Form.S_Hinge
            Dim isCancel As Boolean

            If View IsNot Nothing AndAlso Not ValidateView(_View) Then
                Exit Sub
            End If
            If IsValidSpecialHinge(_FrameHingeAssignForContinuousSpringSupport.OneHinge) Then
                oneHinge = New SAP2000Form.S_Hinge
                oneHinge = _FrameHingeAssignForContinuousSpringSupport.OneHinge.Clone
                CallBackDefinitions.ShowHingeDefAssignAutoForm(oneHinge, isCancel)
                If Not isCancel Then
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge = oneHinge.Clone
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge.ipropass = 0
                    _FrameHingeAssignForContinuousSpringSupport.OneHinge.bSaveFiberResults = Me.IsSaveContinuousSpringSupport
                    IsSelectedHingeForContinuousSpringSupportAuto = True
                End If
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameHingesViewModel, String)(Function(obj) obj.SelectedHingeLabelForContinuousSpringSupport))
            End If
        End Sub
#End Region

#End Region

#Region "Control Validation (i.e. data error checking)"

        ''' <summary>
        ''' Finds the fill-form button in View on first read through EnumVisualForButton and caches
        ''' it in myFillFormButton. It returns the explanation only while that button exists and is
        ''' disabled, and Nothing otherwise. If the lookup finds no button, the search is repeated
        ''' on the next read.
        ''' </summary>
        Public ReadOnly Property ReasonFillFormButtonIsDisabled() As String
            Get
                If myFillFormButton Is Nothing Then
                    EnumVisualForButton(View, "IsFillFormButton", myFillFormButton)
                End If
                If myFillFormButton IsNot Nothing AndAlso Not myFillFormButton.IsEnabled Then
                    Return GetTranslation("This button is enabled when a single frame object that is assigned one or more hinges is selected")
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region "Language properties"

        ''' <summary>
        ''' Each tooltip getter passes fixed English text to GetTranslation on every read, so
        ''' nothing is cached per language.
        ''' </summary>
        Public ReadOnly Property TooltipTextForNonlinearBeamColumn() As String
            Get
                Return GetTranslation("The Nonlinear Beam/Column type adds a moment or PMM hinge of a specified length at each end of the frame object.")
            End Get
        End Property

        Public ReadOnly Property TooltipTextForDistributedPlasticity() As String
            Get
                Return GetTranslation("The Distributed Plasticity type adds hinges at specified integration points along the length of the frame object. When used with a fiber hinge property, both the elastic and nonlinear behavior of the frame in the hinge degrees-of-freedom is entirely governed by the hinges.")
            End Get
        End Property

        Public ReadOnly Property TooltipTextForEqualSpacing() As String
            Get
                Return GetTranslation("The Equal Spacing type adds hinges equally spaced across the frame object.")
            End Get
        End Property

        Public ReadOnly Property TooltipTextForContinuousSpringSupport() As String
            Get
                Return GetTranslation("The Continuous Spring Support type adds one hinge to every frame element associated with the selected frame object.")
            End Get
        End Property

        Public ReadOnly Property TooltipTextForUserDefined() As String
            Get
                Return GetTranslation("The User Defined type allows the user to specify the hinges to be added to the frame object.")
            End Get
        End Property

        Public ReadOnly Property TooltipTextForConvertToUserDefined() As String
            Get
                Return GetTranslation("This button is enabled when the hinge definition type is Nonlinear Beam/Column, Distributed Plasticity or Equal Spacing.")
            End Get
        End Property

        ''' <summary>
        ''' This text describes what is lost when fiber results are not saved. The methods above
        ''' copy the per-option save flags into OneHinge.bSaveFiberResults.
        ''' </summary>
        Public ReadOnly Property TooltipTextForSaveIndividualFiberResponse() As String
            Get
                Return GetTranslation("If this option is not checked, the individual fiber results (stress, strain, state, and status) will not be available after the analysis has been completed.")
            End Get
        End Property

#End Region

    End Class
End Namespace
