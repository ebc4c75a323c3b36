' Keeps the load-pattern display options consistent and sends them on to be drawn. CheckContours
' enforces that only one object or load type shows contours. When one display type is switched to
' contours, any other type still on contours is reset to values, bound controls are notified, and
' a message explains the change. Apply validates the view if there is one and calls
' SaveSharedData. It then copies every Saved option into one S_LoadPatternObjectAssignData struct,
' turns names into indices or enum integers, and passes the struct to
' CallBackDefinitions.DisplayLoadPatternObjectAssigns.
Option Strict Off
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay

#Region "Display methods display types current selected"

    ''' <summary>
    ''' propertyName is the name of the display-type property that was just changed, and isContours
    ''' says whether it was set to contours. Every other display-type backing field checked below
    ''' that still holds Contours is reset to Values. The property named by propertyName is skipped,
    ''' so the choice the user just made stands.
    ''' </summary>
    Private Sub CheckContours( _
              isContours As Boolean, _
              propertyName As String _
        )

        ' When the new setting is not contours there is nothing to resolve, so no field changes
        ' and no notifications are raised.
        If isContours Then
            Dim stdName As String
            ' Stays empty unless at least one other display type is switched. Each switch below
            ' overwrites it, so when several are switched, the message names only the last one in
            ' this order.
            Dim m_ValueContourString As String = ""

            ' Only one object type can display contours. If a contour
            ' has been selected for this menu, switch the other views
            ' to values only
            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureDisplayType)
            ' StrCompX matches the changed property against this block's property name, and a
            ' match skips the block. Property names come from cReflectionHelper lambdas, so a
            ' rename of a property is carried through to these comparisons.
            If Not StrCompX(propertyName, stdName) Then
                If (_FrameTemperatureDisplayType = eDisplayType.Contours) Then
                    ' Writing the backing field bypasses the property setter and whatever logic it
                    ' runs. The explicit OnPropertyChanged that follows is therefore what tells
                    ' bound controls the value changed.
                    _FrameTemperatureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureDisplayType))
                    m_ValueContourString = GetTranslation("Frame temperature display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureGradient22DisplayType)
            ' Same pattern as above, for the frame temperature gradient 22 display type.
            If Not StrCompX(propertyName, stdName) Then
                If (_FrameTemperatureGradient22DisplayType = eDisplayType.Contours) Then
                    _FrameTemperatureGradient22DisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureGradient22DisplayType))
                    m_ValueContourString = GetTranslation("Frame temperature gradient 22 display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureGradient33DisplayType)
            ' Same pattern, for the frame temperature gradient 33 display type.
            If Not StrCompX(propertyName, stdName) Then
                If (_FrameTemperatureGradient33DisplayType = eDisplayType.Contours) Then
                    _FrameTemperatureGradient33DisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.FrameTemperatureGradient33DisplayType))
                    m_ValueContourString = GetTranslation("Frame temperature gradient 33 display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.CableTemperatureDisplayType)
            ' Same pattern, for the cable temperature display type.
            If Not StrCompX(propertyName, stdName) Then
                If (_CableTemperatureDisplayType = eDisplayType.Contours) Then
                    _CableTemperatureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.CableTemperatureDisplayType))
                    m_ValueContourString = GetTranslation("Cable temperature display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.TendonTemperatureDisplayType)
            ' Same pattern, for the tendon temperature display type.
            If Not StrCompX(propertyName, stdName) Then
                If (_TendonTemperatureDisplayType = eDisplayType.Contours) Then
                    _TendonTemperatureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.TendonTemperatureDisplayType))
                    m_ValueContourString = GetTranslation("Tendon temperature display has been changed from contours to values.")
                End If
            End If

            ' The area uniform load properties use eAreaUniformLoadDisplayType instead of
            ' eDisplayType. They are compared and reset with that enum's own Contours and Values
            ' members.
            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eAreaUniformLoadDisplayType)(Function(obj) obj.AreaUniformLoadDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Contours) Then
                    _AreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eAreaUniformLoadDisplayType)(Function(obj) obj.AreaUniformLoadDisplayType))
                    m_ValueContourString = GetTranslation("Area uniform load display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eAreaUniformLoadDisplayType)(Function(obj) obj.AreaUniformToFrameDisplayType)
            ' The area uniform to frame display type shares eAreaUniformLoadDisplayType with the
            ' block above.
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaUniformToFrameDisplayType = eAreaUniformLoadDisplayType.Contours) Then
                    _AreaUniformToFrameDisplayType = eAreaUniformLoadDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eAreaUniformLoadDisplayType)(Function(obj) obj.AreaUniformToFrameDisplayType))
                    m_ValueContourString = GetTranslation("Area uniform load to frame display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaSurfacePressureDisplayType)
            ' The remaining blocks repeat the same check-and-reset for the area and solid display
            ' types, each with its own translated message.
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaSurfacePressureDisplayType = eDisplayType.Contours) Then
                    _AreaSurfacePressureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaSurfacePressureDisplayType))
                    m_ValueContourString = GetTranslation("Area surface pressure display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaPorePressureDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaPorePressureDisplayType = eDisplayType.Contours) Then
                    _AreaPorePressureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaPorePressureDisplayType))
                    m_ValueContourString = GetTranslation("Area pore pressure display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaTemperatureDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaTemperatureDisplayType = eDisplayType.Contours) Then
                    _AreaTemperatureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaTemperatureDisplayType))
                    m_ValueContourString = GetTranslation("Area temperature display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaTemperatureGradient33DisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaTemperatureGradient33DisplayType = eDisplayType.Contours) Then
                    _AreaTemperatureGradient33DisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaTemperatureGradient33DisplayType))
                    m_ValueContourString = GetTranslation("Area temperature gradient 33 display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaWindPressureCoefficientDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_AreaWindPressureCoefficientDisplayType = eDisplayType.Contours) Then
                    _AreaWindPressureCoefficientDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.AreaWindPressureCoefficientDisplayType))
                    m_ValueContourString = GetTranslation("Area wind pressure coefficients display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidSurfacePressureDisplayType)
            ' Solid surface pressure is reset to Values here like the others. The view is
            ' refreshed for it through the two derived solid surface pressure booleans raised
            ' after the loop.
            If Not StrCompX(propertyName, stdName) Then
                If (_SolidSurfacePressureDisplayType = eDisplayType.Contours) Then
                    _SolidSurfacePressureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidSurfacePressureDisplayType))
                    m_ValueContourString = GetTranslation("Solid surface pressure display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidPorePressureDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_SolidPorePressureDisplayType = eDisplayType.Contours) Then
                    _SolidPorePressureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidPorePressureDisplayType))
                    m_ValueContourString = GetTranslation("Solid pore pressure display has been changed from contours to values.")
                End If
            End If

            stdName = cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidTemperatureDisplayType)
            If Not StrCompX(propertyName, stdName) Then
                If (_SolidTemperatureDisplayType = eDisplayType.Contours) Then
                    _SolidTemperatureDisplayType = eDisplayType.Values
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, eDisplayType)(Function(obj) obj.SolidTemperatureDisplayType))
                    m_ValueContourString = GetTranslation("Solid temperature display has been changed from contours to values.")
                End If
            End If

            ' These booleans depend on the display-type fields reset above. They are re-raised
            ' every time a contour is chosen, whether or not anything was switched, so dependent
            ' controls re-read their state.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.AreaUniformLoadContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.AreaUniformToFrameContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.AreaWindPressureCoefficientContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.SolidSurfacePressureContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.SolidSurfacePressureValuesSelected))

            ' Example: the user sets area temperature to contours while frame temperature already
            ' shows contours. The frame temperature field becomes Values, and the box shows the
            ' general sentence, one space, then the frame temperature sentence.
            If (m_ValueContourString <> "") Then
                Dim msg As New System.Text.StringBuilder
                msg.Append(GetTranslation("Only one object/load type can display contours at a time."))
                msg.Append(Space(1))
                msg.Append(m_ValueContourString)
                ' Shown as an exclamation box. Both sentences pass through GetTranslation before
                ' being joined.
                cPgmMsgBox.Display(msg.ToString, MsgBoxStyle.Exclamation, "", False)
            End If
        End If
    End Sub

#End Region

#Region "Command Overrides"

    ''' <summary>
    ''' Builds the display request from the Saved option members, not the live properties, and sends
    ''' it through the callback.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

        ' With no view attached, validation is skipped and the apply goes ahead. With a view, a
        ' failed ValidateView leaves the method without sending anything.
        If _View Is Nothing OrElse ValidateView(_View) Then

            ' Runs before any Saved member is read into the struct below.
            SaveSharedData()

            ' A fresh struct is filled field by field and handed over only at the end. i and ii
            ' are scratch values for the coordinate system and area face encodings.
            Dim data As CSIMDIForm.SAP2000Form.S_LoadPatternObjectAssignData = New CSIMDIForm.SAP2000Form.S_LoadPatternObjectAssignData
            Dim i As Integer
            Dim ii As Integer

            ' Converts the saved load pattern name into its index among SAPData.NumberLoadPatterns
            ' entries.
            data.loadPattern = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' Coordinate system encoding: 1 means global, -1 local, -2 the current display system,
            ' and any other name is looked up by index. A lookup result of zero or below falls
            ' back to 1, so an unknown name displays in global.
            i = 1 ' Global
            If SavedSelectedCSysName = _LocalText Then
                i = -1
            ElseIf SavedSelectedCSysName = _CurrentDisplaySystemText Then
                i = -2
            Else
                i = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCSysName)
                If i <= 0 Then i = 1 ' set global if not found
            End If
            data.coordSystem = i

            data.displayLoadsOnTheseObjects = SavedDisplayLoadsOnTheseObjects

            ' The group key string is passed exactly as written. The result indexes among
            ' SAPData.NumberGroups groups.
            data.displayGroup = CallBackDefinitions.GetIndex("Groop", SAPData.NumberGroups, SavedSelectedGroupName)

            ' Joint loads
            data.isJointForces = SavedIsJointForces
            ' Joint flags are copied straight across, as are the other plain Is flags below.
            data.isJointDisplacements = SavedIsJointDisplacements
            data.jointShowLoadingValues = SavedJointShowLoadingValues

            ' Frame loads
            data.isFrameSpanLoadingForce = SavedIsFrameSpanLoadingForce
            data.isFrameSpanLoadingMoment = SavedIsFrameSpanLoadingMoment
            data.isFrameGravityMultiplier = SavedIsFrameGravityMultiplier

            data.isFrameTemperature = SavedIsFrameTemperature
            data.frameTemperatureDisplayType = SavedFrameTemperatureDisplayType

            data.isFrameTemperatureGradient22 = SavedIsFrameTemperatureGradient22
            data.frameTemperatureGradient22DisplayType = SavedFrameTemperatureGradient22DisplayType

            data.isFrameTemperatureGradient33 = SavedIsFrameTemperatureGradient33
            data.frameTemperatureGradient33DisplayType = SavedFrameTemperatureGradient33DisplayType

            data.isFrameDeformationLoad = SavedIsFrameDeformationLoad
            data.isFrameTargetForce = SavedIsFrameTargetForce

            data.isFrameStrainLoad = SavedIsFrameStrainLoad
            ' The strain component is stored as the description text shown in the UI.
            ' cEnumTypeConverter maps that description back to the integer value of
            ' eFrameStrainComponent.
            data.frameStrainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eFrameStrainComponent), SavedSelectedFrameStrainComponentName, False)

            data.isFrameOpenStructureWindLoad = SavedIsFrameOpenStructureWindLoad

            data.isFrameSpanWaveLoad = SavedIsFrameSpanWaveLoad
            ' The wave load step is copied as saved, alongside its enabling flag.
            data.frameSpanWaveLoadStep = SavedFrameSpanWaveLoadStep

            ' Toggle for show span loading labels
            data.frameShowSpanLoadingValues = SavedFrameShowSpanLoadingValues

            ' Cable loads
            data.isCableSpanLoadingForce = SavedIsCableSpanLoadingForce
            data.isCableSpanLoadingMoment = SavedIsCableSpanLoadingMoment
            data.isCableGravityMultiplier = SavedIsCableGravityMultiplier

            data.isCableTemperature = SavedIsCableTemperature
            ' Display types copied here are the values CheckContours may have reset to Values, so
            ' at most one carries Contours.
            data.cableTemperatureDisplayType = SavedCableTemperatureDisplayType

            data.isCableDeformationLoad = SavedIsCableDeformationLoad
            data.isCableTargetForce = SavedIsCableTargetForce
            data.isCableStrainLoad = SavedIsCableStrainLoad

            ' Toggle for show cable loading value labels
            data.cableShowSpanLoadingValues = SavedCableShowSpanLoadingValues

            ' Tendon loads
            data.isTendonAppliedLoadData = SavedIsTendonAppliedLoadData
            data.isTendonCalculatedLoadData = SavedIsTendonCalculatedLoadData
            data.isTendonGravityMultiplier = SavedIsTendonGravityMultiplier

            data.isTendonTemperature = SavedIsTendonTemperature
            data.tendonTemperatureDisplayType = SavedTendonTemperatureDisplayType

            data.isTendonDeformationLoad = SavedIsTendonDeformationLoad
            data.isTendonTargetForce = SavedIsTendonTargetForce
            data.isTendonStrainLoad = SavedIsTendonStrainLoad

            ' Toggle for show tendon loading value labels
            data.tendonShowCalculatedLoadingValues = SavedTendonShowCalculatedLoadingValues

            ' Area uniform loads
            data.isAreaUniformLoad = SavedIsAreaUniformLoad
            data.areaUniformLoadDisplayType = SavedAreaUniformLoadDisplayType
            ' The contour direction goes from description to integer through
            ' eAreaUniformLoadContourDirection. The same enum is reused for the area-to-frame
            ' direction below.
            data.areaUniformLoadContourDirection = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformLoadContourDirection), SavedSelectedAreaUniformLoadContourDirectionName, False)

            ' Area uniform to frame loads
            data.isAreaUniformToFrameLoad = SavedIsAreaUniformToFrameLoad
            data.areaUniformToFrameDisplayType = SavedAreaUniformToFrameDisplayType
            data.areaUniformToFrameContourDirection = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformLoadContourDirection), SavedSelectedAreaUniformToFrameContourDirectionName, False)
            ' The distribution choice is converted with its own enum,
            ' eAreaUniformToFrameDistribution.
            data.areaUniformToFrameDistribution = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformToFrameDistribution), SavedSelectedAreaUniformToFrameDistributionName, False)

            ' Area surface pressure loads
            data.isAreaGravityMultiplier = SavedIsAreaGravityMultiplier

            data.isAreaSurfacePressure = SavedIsAreaSurfacePressure
            data.areaSurfacePressureDisplayType = SavedAreaSurfacePressureDisplayType

            ' Face encoding: the top text gives -2 and the bottom text gives -1. Any other name is
            ' parsed as a face number with CInt, so "3" gives 3. Text that is not numeric makes
            ' CInt throw InvalidCastException.
            If StrCompX(_TopText, SavedSelectedAreaSurfaceLoadFaceName) Then
                ii = -2
            ElseIf StrCompX(_BottomText, SavedSelectedAreaSurfaceLoadFaceName) Then
                ii = -1
            Else
                ii = CInt(SavedSelectedAreaSurfaceLoadFaceName)
            End If
            data.areaSurfacePressureFace = ii

            ' Area pore pressure loads
            data.isAreaPorePressure = SavedIsAreaPorePressure
            data.areaPorePressureDisplayType = SavedAreaPorePressureDisplayType

            ' Area temperature loads
            data.isAreaTemperature = SavedIsAreaTemperature
            data.areaTemperatureDisplayType = SavedAreaTemperatureDisplayType

            data.isAreaTemperatureGradient33 = SavedIsAreaTemperatureGradient33
            data.areaTemperatureGradient33DisplayType = SavedAreaTemperatureGradient33DisplayType

            data.isAreaStrainLoad = SavedIsAreaStrainLoad
            ' The area strain component uses the same description-to-integer conversion, with
            ' eAreaStrainComponent.
            data.areaStrainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaStrainComponent), SavedSelectedAreaStrainComponentName, False)
            data.isAreaRotateLoad = SavedIsAreaRotateLoad

            ' Area wind pressure coefficients
            data.isAreaWindPressureCoefficient = SavedIsAreaWindPressureCoefficient
            data.areaWindPressureCoefficientDisplayType = SavedAreaWindPressureCoefficientDisplayType
            ' The wind pressure coefficient surface is converted from its description with
            ' eAreaWindPressureCoefficientSurface.
            data.areaWindPressureCoefficientSurface = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaWindPressureCoefficientSurface), SavedSelectedAreaWindPressureCoefficientSurfaceName, False)

            ' Solid loads
            data.isSolidGravityMultiplier = SavedIsSolidGravityMultiplier

            ' Solid surface pressures (external pressures)
            data.isSolidSurfacePressure = SavedIsSolidSurfacePressure
            data.solidSurfacePressureDisplayType = SavedSolidSurfacePressureDisplayType
            ' face is saved with +/- values sorted out
            data.solidSurfacePressureFace = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSolidSurfacePressureValueFace), SavedSelectedSolidSurfacePressureValueFaceName, False)

            ' Solid pore pressures (seepage)
            data.isSolidPorePressure = SavedIsSolidPorePressure
            ' Pore pressure and temperature display types for solids are copied as saved, like the
            ' area ones.
            data.solidPorePressureDisplayType = SavedSolidPorePressureDisplayType

            ' Solid temperatures
            data.isSolidTemperature = SavedIsSolidTemperature
            data.solidTemperatureDisplayType = SavedSolidTemperatureDisplayType

            ' Solid strains
            data.isSolidStrainLoad = SavedIsSolidStrainLoad
            ' The solid strain component is converted with eSolidStrainComponent, in the same way
            ' as the frame and area components.
            data.solidStrainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSolidStrainComponent), SavedSelectedSolidStrainComponentName, False)

            ' Link loads
            data.isLinkGravityMultiplier = SavedIsLinkGravityMultiplier

            ' Reached only when validation passed or there was no view. Everything gathered above
            ' goes out in one call.
            CallBackDefinitions.DisplayLoadPatternObjectAssigns(data)
        End If
    End Sub

#End Region

End Class
End Namespace
