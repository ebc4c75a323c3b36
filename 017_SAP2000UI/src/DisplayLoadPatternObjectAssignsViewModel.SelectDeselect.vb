' Toggles the load-display checkboxes of the view model, either one group per structural object
' type (joint, frame, cable, tendon, area, solid, link) or every group at once. Each per-type
' entry method asks CheckBoxIsChecked about its group, inverts that answer and passes it with the
' type to SelectDeselectCheckboxes. That method writes the group's backing fields, raises a change
' notification for each affected property and finally calls UpdateApply. Bindings and the apply
' state therefore follow each toggle without the properties' setters being used.
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay
#Region "Obj Existence Parameters"
#End Region

#Region "Select Deselect"
    ''' <summary>
    ''' Sets every flag in the chosen group to isSelect. Each If tests its own type OrElse All, so
    ''' All runs all seven blocks and changes 43 flags (2 joint, 11 frame, 7 cable, 7 tendon, 10
    ''' area, 5 solid, 1 link). A single type runs only its block. For example, Cable with isSelect
    ''' True sets the seven cable flags, raises seven notifications, then calls UpdateApply. A value
    ''' matched by none of the blocks changes no flag, yet UpdateApply is still called.
    ''' </summary>
    Private Sub SelectDeselectCheckboxes(isSelect As Boolean, objectType As eObjectType)
        If objectType = eObjectType.Joint OrElse objectType = eObjectType.All Then
            ' The backing fields are written instead of the properties, so nothing a property
            ' setter would do happens here, including raising its own notification. The explicit
            ' OnPropertyChanged calls that follow are what tell bound checkboxes to refresh.
            _IsJointForces = isSelect
            _IsJointDisplacements = isSelect
            ' The property name is taken from a lambda rather than a string literal, so renaming a
            ' property without updating this reference fails to compile instead of notifying a
            ' name that no longer exists.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsJointForces))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsJointDisplacements))
        End If
        ' Within every block the assignment list and the notification list must stay paired. A
        ' flag set here without its matching OnPropertyChanged would change the stored value while
        ' the bound checkbox keeps showing the old state.
        If objectType = eObjectType.Frame OrElse objectType = eObjectType.All Then
            _IsFrameSpanLoadingForce = isSelect
            _IsFrameSpanLoadingMoment = isSelect
            _IsFrameGravityMultiplier = isSelect
            _IsFrameTemperature = isSelect
            _IsFrameTemperatureGradient22 = isSelect
            _IsFrameTemperatureGradient33 = isSelect
            _IsFrameDeformationLoad = isSelect
            _IsFrameTargetForce = isSelect
            _IsFrameStrainLoad = isSelect
            _IsFrameOpenStructureWindLoad = isSelect
            _IsFrameSpanWaveLoad = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameSpanLoadingForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameSpanLoadingMoment))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameGravityMultiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameTemperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameTemperatureGradient22))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameTemperatureGradient33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameDeformationLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameTargetForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameStrainLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameOpenStructureWindLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsFrameSpanWaveLoad))
        End If
        ' Cable shares several flag kinds with frame (span force and moment, gravity multiplier,
        ' temperature, deformation, target force, strain) but has no temperature gradients, wind
        ' or wave flags.
        If objectType = eObjectType.Cable OrElse objectType = eObjectType.All Then
            _IsCableSpanLoadingForce = isSelect
            _IsCableSpanLoadingMoment = isSelect
            _IsCableGravityMultiplier = isSelect
            _IsCableTemperature = isSelect
            _IsCableDeformationLoad = isSelect
            _IsCableTargetForce = isSelect
            _IsCableStrainLoad = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableSpanLoadingForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableSpanLoadingMoment))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableGravityMultiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableTemperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableDeformationLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableTargetForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsCableStrainLoad))
        End If
        ' Tendon flags are applied and calculated load data plus the common gravity, temperature,
        ' deformation, target force and strain flags.
        If objectType = eObjectType.Tendon OrElse objectType = eObjectType.All Then
            _IsTendonAppliedLoadData = isSelect
            _IsTendonCalculatedLoadData = isSelect
            _IsTendonGravityMultiplier = isSelect
            _IsTendonTemperature = isSelect
            _IsTendonDeformationLoad = isSelect
            _IsTendonTargetForce = isSelect
            _IsTendonStrainLoad = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonAppliedLoadData))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonCalculatedLoadData))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonGravityMultiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonTemperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonDeformationLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonTargetForce))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsTendonStrainLoad))
        End If
        ' Area has the largest block after frame, at ten flags. Only the 33 temperature gradient
        ' appears here, unlike frame, which has both 22 and 33.
        If objectType = eObjectType.Area OrElse objectType = eObjectType.All Then
            _IsAreaUniformLoad = isSelect
            _IsAreaUniformToFrameLoad = isSelect
            _IsAreaGravityMultiplier = isSelect
            _IsAreaSurfacePressure = isSelect
            _IsAreaPorePressure = isSelect
            _IsAreaTemperature = isSelect
            _IsAreaTemperatureGradient33 = isSelect
            _IsAreaStrainLoad = isSelect
            _IsAreaRotateLoad = isSelect
            _IsAreaWindPressureCoefficient = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaUniformLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaUniformToFrameLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaGravityMultiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaSurfacePressure))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaPorePressure))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaTemperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaTemperatureGradient33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaStrainLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaRotateLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsAreaWindPressureCoefficient))
        End If
        ' Solid carries five flags, sharing gravity multiplier, surface and pore pressure,
        ' temperature and strain with area.
        If objectType = eObjectType.Solid OrElse objectType = eObjectType.All Then
            _IsSolidGravityMultiplier = isSelect
            _IsSolidSurfacePressure = isSelect
            _IsSolidPorePressure = isSelect
            _IsSolidTemperature = isSelect
            _IsSolidStrainLoad = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidGravityMultiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidSurfacePressure))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidPorePressure))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidTemperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidStrainLoad))
        End If
        ' Link has a single flag, so toggling links changes only the gravity multiplier checkbox.
        If objectType = eObjectType.Link OrElse objectType = eObjectType.All Then
            _IsLinkGravityMultiplier = isSelect
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsLinkGravityMultiplier))
        End If
        ' Called once, after every selected block has written its fields and raised its
        ' notifications, so it observes the final state of all groups rather than a partly updated
        ' set.
        UpdateApply()
    End Sub

    ''' <summary>
    ''' Toggle for joints. The new state is the inverse of what CheckBoxIsChecked reports for the
    ''' group: True gives isSelect False and clears both joint flags, False gives isSelect True and
    ''' sets them. Repeated calls therefore alternate between all-on and all-off for the group.
    ''' </summary>
    Private Sub SelectAllJointLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Joint)
        SelectDeselectCheckboxes(isSelect, eObjectType.Joint)
    End Sub

    ''' <summary>
    ''' Same inversion for the eleven frame flags. If CheckBoxIsChecked returns False, every frame
    ''' checkbox is switched on in one pass.
    ''' </summary>
    Private Sub SelectAllFrameLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Frame)
        SelectDeselectCheckboxes(isSelect, eObjectType.Frame)
    End Sub

    ''' <summary>
    ''' Same inversion applied to the seven cable flags.
    ''' </summary>
    Private Sub SelectAllCableLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Cable)
        SelectDeselectCheckboxes(isSelect, eObjectType.Cable)
    End Sub

    ''' <summary>
    ''' Same inversion applied to the seven tendon flags.
    ''' </summary>
    Private Sub SelectAllTendonLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Tendon)
        SelectDeselectCheckboxes(isSelect, eObjectType.Tendon)
    End Sub

    ''' <summary>
    ''' Same inversion applied to the ten area flags.
    ''' </summary>
    Private Sub SelectAllAreaLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Area)
        SelectDeselectCheckboxes(isSelect, eObjectType.Area)
    End Sub

    ''' <summary>
    ''' Same inversion applied to the five solid flags.
    ''' </summary>
    Private Sub SelectAllSolidLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Solid)
        SelectDeselectCheckboxes(isSelect, eObjectType.Solid)
    End Sub

    ''' <summary>
    ''' Same inversion applied to the single link flag.
    ''' </summary>
    Private Sub SelectAllLinkLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.Link)
        SelectDeselectCheckboxes(isSelect, eObjectType.Link)
    End Sub

    ''' <summary>
    ''' Global toggle. The answer CheckBoxIsChecked gives for All decides one state, and that state
    ''' is written to all 43 flags. Groups whose checkboxes differed before the call, some on and
    ''' some off, end up uniform afterwards.
    ''' </summary>
    Private Sub SelectAllLoadCheckBoxes()
        Dim isSelect As Boolean = Not CheckBoxIsChecked(eObjectType.All)
        SelectDeselectCheckboxes(isSelect, eObjectType.All)
    End Sub

#End Region

End Class
End Namespace
