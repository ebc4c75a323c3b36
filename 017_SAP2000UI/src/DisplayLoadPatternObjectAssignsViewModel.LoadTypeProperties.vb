' Holds the per-object-type load display switches for a load pattern assignment view, in frame,
' cable, tendon, area and solid regions. Every setter writes its backing field first and then
' raises a property-changed notification whose name comes from cReflectionHelper.GetPropertyName
' applied to a lambda that selects the property. Boolean Is... load-type flags then call
' UpdateApply, while the Show...Values flags and the span wave step only notify. Display-type
' setters instead pass CheckContours a flag for whether the new value is Contours, together with
' the property name, and several of them then notify a dependent ...Selected property. No setter
' compares the old and new values, so reassigning the same value repeats the notification and
' every follow-up call.
Option Strict On
Option Explicit On
Option Infer Off

Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay

#Region "Frames Properties"

    ''' <summary>
    ''' Frame target-force flag. The field is written before OnPropertyChanged, so a handler that
    ''' reads the getter during the notification sees the new value, and UpdateApply runs only after
    ''' listeners have been told.
    ''' </summary>
    Public Property IsFrameTargetForce As Boolean
        Get
            Return _IsFrameTargetForce
        End Get
        Set(ByVal value As Boolean)
            _IsFrameTargetForce = value
            ' The name comes from a lambda that selects this very property rather than from a
            ' string literal, so renaming the property without updating this line fails to compile
            ' instead of silently raising a stale name.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameTargetForce))
            ' No equality check comes before this call, so setting True on a flag that is already
            ' True still calls UpdateApply a second time.
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Follows the same order as IsFrameTargetForce: store, notify, then UpdateApply.
    ''' </summary>
    Public Property IsFrameStrainLoad As Boolean
        Get
            Return _IsFrameStrainLoad
        End Get
        Set(ByVal value As Boolean)
            _IsFrameStrainLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameStrainLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Setting this flag has no effect on the other frame flags. Any combination of them may be
    ''' True at once, because no setter here clears another.
    ''' </summary>
    Public Property IsFrameOpenStructureWindLoad As Boolean
        Get
            Return _IsFrameOpenStructureWindLoad
        End Get
        Set(ByVal value As Boolean)
            _IsFrameOpenStructureWindLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameOpenStructureWindLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' The value is tagged with display unit type None and edited through TextBoxUnitConverter, and
    ''' the three validation rule types are attached in the order listed.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.None)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property FrameSpanWaveLoadStep As cValueInteger
        Get
            Return _FrameSpanWaveLoadStep
        End Get
        Set(ByVal value As cValueInteger)
            _FrameSpanWaveLoadStep = value
            ' This property stops after notifying and does not call UpdateApply, so a change to
            ' the step alone does not go through the apply path that the load-type flags use.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameSpanWaveLoadStep))
        End Set
    End Property

    ''' <summary>
    ''' Toggling this flag leaves FrameSpanWaveLoadStep untouched; the two are separate fields and
    ''' neither setter writes the other.
    ''' </summary>
    Public Property IsFrameSpanWaveLoad As Boolean
        Get
            Return _IsFrameSpanWaveLoad
        End Get
        Set(ByVal value As Boolean)
            _IsFrameSpanWaveLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameSpanWaveLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Only a notification is raised, with no UpdateApply. Flipping it on its own therefore goes
    ''' through a different path than the Is... flags above.
    ''' </summary>
    Public Property FrameShowSpanLoadingValues As Boolean
        Get
            Return _FrameShowSpanLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _FrameShowSpanLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameShowSpanLoadingValues))
        End Set
    End Property

#End Region

#Region "Cable Properties"

    ''' <summary>
    ''' Cable flags repeat the frame pattern. Each writes its own field, notifies under its own
    ''' property name, and then calls UpdateApply.
    ''' </summary>
    Public Property IsCableSpanLoadingForce As Boolean
        Get
            Return _IsCableSpanLoadingForce
        End Get
        Set(ByVal value As Boolean)
            _IsCableSpanLoadingForce = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableSpanLoadingForce))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Independent of IsCableSpanLoadingForce. Both may be True at the same time, since neither
    ''' setter resets the other.
    ''' </summary>
    Public Property IsCableSpanLoadingMoment As Boolean
        Get
            Return _IsCableSpanLoadingMoment
        End Get
        Set(ByVal value As Boolean)
            _IsCableSpanLoadingMoment = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableSpanLoadingMoment))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Same store, notify and UpdateApply order as the other cable flags.
    ''' </summary>
    Public Property IsCableGravityMultiplier As Boolean
        Get
            Return _IsCableGravityMultiplier
        End Get
        Set(ByVal value As Boolean)
            _IsCableGravityMultiplier = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableGravityMultiplier))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Turning the temperature flag on or off does not change CableTemperatureDisplayType. The
    ''' display mode keeps its value between toggles.
    ''' </summary>
    Public Property IsCableTemperature As Boolean
        Get
            Return _IsCableTemperature
        End Get
        Set(ByVal value As Boolean)
            _IsCableTemperature = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableTemperature))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Display-mode setter. It calls CheckContours instead of UpdateApply, so a mode change goes
    ''' through a different follow-up than the load-type flags.
    ''' </summary>
    Public Property CableTemperatureDisplayType As eDisplayType
        Get
            Return _CableTemperatureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _CableTemperatureDisplayType = value
            ' The name is computed once and reused for both the notification and CheckContours, so
            ' both calls are guaranteed to receive the same string.
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.CableTemperatureDisplayType)
            OnPropertyChanged(PropertyName)
            ' The comparison reads the field that was just assigned. Choosing
            ' eDisplayType.Contours passes True along with this property's name, and any other
            ' member of the enum passes False with the same name.
            CheckContours(_CableTemperatureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other cable flags. UpdateApply follows the notification.
    ''' </summary>
    Public Property IsCableDeformationLoad As Boolean
        Get
            Return _IsCableDeformationLoad
        End Get
        Set(ByVal value As Boolean)
            _IsCableDeformationLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableDeformationLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Cable target-force flag, with the same field write, notification and UpdateApply sequence as
    ''' its frame counterpart.
    ''' </summary>
    Public Property IsCableTargetForce As Boolean
        Get
            Return _IsCableTargetForce
        End Get
        Set(ByVal value As Boolean)
            _IsCableTargetForce = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableTargetForce))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Cable strain flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsCableStrainLoad As Boolean
        Get
            Return _IsCableStrainLoad
        End Get
        Set(ByVal value As Boolean)
            _IsCableStrainLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsCableStrainLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' The cable counterpart of FrameShowSpanLoadingValues. It is stored separately, so toggling
    ''' one leaves the other as it was, and like it this setter does not call UpdateApply.
    ''' </summary>
    Public Property CableShowSpanLoadingValues As Boolean
        Get
            Return _CableShowSpanLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _CableShowSpanLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.CableShowSpanLoadingValues))
        End Set
    End Property

#End Region

#Region "Tendon Properties"

    ''' <summary>
    ''' Tendon flags follow the same store, notify and UpdateApply sequence as the frame and cable
    ''' flags.
    ''' </summary>
    Public Property IsTendonAppliedLoadData As Boolean
        Get
            Return _IsTendonAppliedLoadData
        End Get
        Set(ByVal value As Boolean)
            _IsTendonAppliedLoadData = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonAppliedLoadData))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Independent of IsTendonAppliedLoadData. Both can be set at once, because neither setter
    ''' changes the other.
    ''' </summary>
    Public Property IsTendonCalculatedLoadData As Boolean
        Get
            Return _IsTendonCalculatedLoadData
        End Get
        Set(ByVal value As Boolean)
            _IsTendonCalculatedLoadData = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonCalculatedLoadData))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Tendon gravity multiplier flag, with UpdateApply after the notification.
    ''' </summary>
    Public Property IsTendonGravityMultiplier As Boolean
        Get
            Return _IsTendonGravityMultiplier
        End Get
        Set(ByVal value As Boolean)
            _IsTendonGravityMultiplier = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonGravityMultiplier))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Toggling this leaves TendonTemperatureDisplayType as it was.
    ''' </summary>
    Public Property IsTendonTemperature As Boolean
        Get
            Return _IsTendonTemperature
        End Get
        Set(ByVal value As Boolean)
            _IsTendonTemperature = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonTemperature))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as CableTemperatureDisplayType but writes its own field and passes its
    ''' own name to CheckContours, so the two modes can differ.
    ''' </summary>
    Public Property TendonTemperatureDisplayType As eDisplayType
        Get
            Return _TendonTemperatureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _TendonTemperatureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.TendonTemperatureDisplayType)
            OnPropertyChanged(PropertyName)
            ' True only for eDisplayType.Contours. For example, switching from Contours to another
            ' member passes False with this property's name.
            CheckContours(_TendonTemperatureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Tendon deformation flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsTendonDeformationLoad As Boolean
        Get
            Return _IsTendonDeformationLoad
        End Get
        Set(ByVal value As Boolean)
            _IsTendonDeformationLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonDeformationLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Tendon target-force flag; same order as the frame and cable versions.
    ''' </summary>
    Public Property IsTendonTargetForce As Boolean
        Get
            Return _IsTendonTargetForce
        End Get
        Set(ByVal value As Boolean)
            _IsTendonTargetForce = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonTargetForce))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Tendon strain flag; same order.
    ''' </summary>
    Public Property IsTendonStrainLoad As Boolean
        Get
            Return _IsTendonStrainLoad
        End Get
        Set(ByVal value As Boolean)
            _IsTendonStrainLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsTendonStrainLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Pairs with IsTendonCalculatedLoadData but is stored separately, and only notifies without
    ''' calling UpdateApply.
    ''' </summary>
    Public Property TendonShowCalculatedLoadingValues As Boolean
        Get
            Return _TendonShowCalculatedLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _TendonShowCalculatedLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.TendonShowCalculatedLoadingValues))
        End Set
    End Property

#End Region

#Region "Area Properties"

    ''' <summary>
    ''' Area uniform-load flag. Its display mode is kept in AreaUniformLoadDisplayType, which this
    ''' setter does not touch.
    ''' </summary>
    Public Property IsAreaUniformLoad As Boolean
        Get
            Return _IsAreaUniformLoad
        End Get
        Set(ByVal value As Boolean)
            _IsAreaUniformLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaUniformLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Typed as eAreaUniformLoadDisplayType rather than eDisplayType, so the Contours compared
    ''' below is that enum's own member.
    ''' </summary>
    Public Property AreaUniformLoadDisplayType As eAreaUniformLoadDisplayType
        Get
            Return _AreaUniformLoadDisplayType
        End Get
        Set(ByVal value As eAreaUniformLoadDisplayType)
            _AreaUniformLoadDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformLoadDisplayType)
            OnPropertyChanged(PropertyName)
            ' The contour check runs before the dependent notification below, so CheckContours has
            ' returned by the time that notification is raised.
            CheckContours(_AreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Contours, PropertyName)
            ' AreaUniformLoadContoursSelected is notified explicitly because changing this mode
            ' does not raise it on its own. Without this line, bindings to it would keep showing
            ' their old value.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformLoadContoursSelected))
        End Set
    End Property

    ''' <summary>
    ''' Area uniform-to-frame flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsAreaUniformToFrameLoad As Boolean
        Get
            Return _IsAreaUniformToFrameLoad
        End Get
        Set(ByVal value As Boolean)
            _IsAreaUniformToFrameLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaUniformToFrameLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Shares eAreaUniformLoadDisplayType with AreaUniformLoadDisplayType but has its own field, so
    ''' the two modes are chosen independently.
    ''' </summary>
    Public Property AreaUniformToFrameDisplayType As eAreaUniformLoadDisplayType
        Get
            Return _AreaUniformToFrameDisplayType
        End Get
        Set(ByVal value As eAreaUniformLoadDisplayType)
            _AreaUniformToFrameDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformToFrameDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaUniformToFrameDisplayType = eAreaUniformLoadDisplayType.Contours, PropertyName)
            ' Raised after CheckContours, in the same order as the uniform-load mode, so
            ' AreaUniformToFrameContoursSelected is re-read once that call has completed.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformToFrameContoursSelected))
        End Set
    End Property

    ''' <summary>
    ''' Area gravity multiplier flag; same sequence as the other area flags.
    ''' </summary>
    Public Property IsAreaGravityMultiplier As Boolean
        Get
            Return _IsAreaGravityMultiplier
        End Get
        Set(ByVal value As Boolean)
            _IsAreaGravityMultiplier = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaGravityMultiplier))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Toggling surface pressure leaves AreaSurfacePressureDisplayType unchanged.
    ''' </summary>
    Public Property IsAreaSurfacePressure As Boolean
        Get
            Return _IsAreaSurfacePressure
        End Get
        Set(ByVal value As Boolean)
            _IsAreaSurfacePressure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaSurfacePressure))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the uniform-load modes, it raises no dependent ...Selected notification after
    ''' CheckContours, only its own name.
    ''' </summary>
    Public Property AreaSurfacePressureDisplayType As eDisplayType
        Get
            Return _AreaSurfacePressureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _AreaSurfacePressureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaSurfacePressureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaSurfacePressureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Area pore-pressure flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsAreaPorePressure As Boolean
        Get
            Return _IsAreaPorePressure
        End Get
        Set(ByVal value As Boolean)
            _IsAreaPorePressure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaPorePressure))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Same three steps as AreaSurfacePressureDisplayType, with no dependent notification.
    ''' </summary>
    Public Property AreaPorePressureDisplayType As eDisplayType
        Get
            Return _AreaPorePressureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _AreaPorePressureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaPorePressureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaPorePressureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Area temperature flag. It is separate from IsAreaTemperatureGradient33, and neither setter
    ''' changes the other.
    ''' </summary>
    Public Property IsAreaTemperature As Boolean
        Get
            Return _IsAreaTemperature
        End Get
        Set(ByVal value As Boolean)
            _IsAreaTemperature = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaTemperature))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Passes True to CheckContours only when the new value is eDisplayType.Contours.
    ''' </summary>
    Public Property AreaTemperatureDisplayType As eDisplayType
        Get
            Return _AreaTemperatureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _AreaTemperatureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaTemperatureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaTemperatureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Gradient33 flag, which has its own field and display mode below; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsAreaTemperatureGradient33 As Boolean
        Get
            Return _IsAreaTemperatureGradient33
        End Get
        Set(ByVal value As Boolean)
            _IsAreaTemperatureGradient33 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaTemperatureGradient33))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Writes only the Gradient33 mode. AreaTemperatureDisplayType is left as it was.
    ''' </summary>
    Public Property AreaTemperatureGradient33DisplayType As eDisplayType
        Get
            Return _AreaTemperatureGradient33DisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _AreaTemperatureGradient33DisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaTemperatureGradient33DisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaTemperatureGradient33DisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Area strain flag; same sequence as the other area flags.
    ''' </summary>
    Public Property IsAreaStrainLoad As Boolean
        Get
            Return _IsAreaStrainLoad
        End Get
        Set(ByVal value As Boolean)
            _IsAreaStrainLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaStrainLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Area rotate-load flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsAreaRotateLoad As Boolean
        Get
            Return _IsAreaRotateLoad
        End Get
        Set(ByVal value As Boolean)
            _IsAreaRotateLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaRotateLoad))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Toggling this flag leaves AreaWindPressureCoefficientDisplayType unchanged.
    ''' </summary>
    Public Property IsAreaWindPressureCoefficient As Boolean
        Get
            Return _IsAreaWindPressureCoefficient
        End Get
        Set(ByVal value As Boolean)
            _IsAreaWindPressureCoefficient = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsAreaWindPressureCoefficient))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Uses eDisplayType, yet like the uniform-load modes it also notifies a dependent property
    ''' after CheckContours.
    ''' </summary>
    Public Property AreaWindPressureCoefficientDisplayType As eDisplayType
        Get
            Return _AreaWindPressureCoefficientDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _AreaWindPressureCoefficientDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaWindPressureCoefficientDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_AreaWindPressureCoefficientDisplayType = eDisplayType.Contours, PropertyName)
            ' AreaWindPressureCoefficientContoursSelected is raised last so its bindings refresh
            ' once CheckContours has returned.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaWindPressureCoefficientContoursSelected))
        End Set
    End Property

#End Region

#Region "Solid Properties"

    ''' <summary>
    ''' Solid flags follow the same store, notify and UpdateApply order as the area flags.
    ''' </summary>
    Public Property IsSolidGravityMultiplier As Boolean
        Get
            Return _IsSolidGravityMultiplier
        End Get
        Set(ByVal value As Boolean)
            _IsSolidGravityMultiplier = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsSolidGravityMultiplier))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Solid surface-pressure flag. Its mode is held in SolidSurfacePressureDisplayType and is not
    ''' changed here.
    ''' </summary>
    Public Property IsSolidSurfacePressure As Boolean
        Get
            Return _IsSolidSurfacePressure
        End Get
        Set(ByVal value As Boolean)
            _IsSolidSurfacePressure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsSolidSurfacePressure))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' This is the only setter here that notifies two dependent properties, both after
    ''' CheckContours.
    ''' </summary>
    Public Property SolidSurfacePressureDisplayType As eDisplayType
        Get
            Return _SolidSurfacePressureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _SolidSurfacePressureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SolidSurfacePressureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_SolidSurfacePressureDisplayType = eDisplayType.Contours, PropertyName)
            ' Both dependents are refreshed on every assignment, whether or not the mode actually
            ' changed, because the setter never compares the old and new values.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SolidSurfacePressureContoursSelected))
            ' SolidSurfacePressureValuesSelected is raised even when the check above passed False,
            ' so bindings re-read it for every mode.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SolidSurfacePressureValuesSelected))
        End Set
    End Property

    ''' <summary>
    ''' Solid pore-pressure flag; store, notify, UpdateApply.
    ''' </summary>
    Public Property IsSolidPorePressure As Boolean
        Get
            Return _IsSolidPorePressure
        End Get
        Set(ByVal value As Boolean)
            _IsSolidPorePressure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsSolidPorePressure))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Raises only its own name and calls CheckContours, with no dependent notification.
    ''' </summary>
    Public Property SolidPorePressureDisplayType As eDisplayType
        Get
            Return _SolidPorePressureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _SolidPorePressureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SolidPorePressureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_SolidPorePressureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property

    ''' <summary>
    ''' Toggling solid temperature leaves SolidTemperatureDisplayType unchanged.
    ''' </summary>
    Public Property IsSolidTemperature As Boolean
        Get
            Return _IsSolidTemperature
        End Get
        Set(ByVal value As Boolean)
            _IsSolidTemperature = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsSolidTemperature))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Last display-mode setter. Choosing eDisplayType.Contours passes True with this property's
    ''' name, and any other member passes False.
    ''' </summary>
    Public Property SolidTemperatureDisplayType As eDisplayType
        Get
            Return _SolidTemperatureDisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _SolidTemperatureDisplayType = value
            Dim PropertyName As String = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SolidTemperatureDisplayType)
            OnPropertyChanged(PropertyName)
            CheckContours(_SolidTemperatureDisplayType = eDisplayType.Contours, PropertyName)
        End Set
    End Property


#End Region

End Class
End Namespace
