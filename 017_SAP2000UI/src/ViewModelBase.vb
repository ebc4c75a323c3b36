' Builds the abstract base that window and panel view models inherit, adding view lookup,
' translation and shared caption text on top of the inherited view model base. GetView turns a
' window enum into a newly built view. Negative enum values are first offered to the inherited
' base. Other values are matched against a long ElseIf chain, and any non-negative value the chain
' misses is handed to the inherited base at the end. All visible text goes through the
' GetTranslation pair, which forwards the text and a key to a callback delegate. The common
' strings and the locked-model tooltip always use the fixed key NameOf(ViewModelBase), while the
' one-argument GetTranslation uses the overridable TranslationKey.
Namespace SAP2000UI
''' <summary>
'''     This <see cref="ViewModelBase"/> class contains variables and functionality
'''     that are common to all of the view models of windows and panels.
''' </summary>
Public MustInherit Class ViewModelBase
    Inherits ZENLELIX.Core.UI.ViewModelBase

    ''' <summary>
    '''     Private variable that stores the color for Group Box Foreground. In <see cref="ViewModelBase"/> class.
    ''' </summary>
    Private Shared _GroupBoxForegroundColor As System.Windows.Media.Color

    ''' <summary>
    '''     Check if <see cref="ViewModelBase._GroupBoxForegroundColor"/> is set.
    ''' </summary>
    Private Shared _GroupBoxForegroundColorIsSet As Boolean = False

    ''' <summary>
    ''' Protected because the class is MustInherit, so only derived view models reach it; its body
    ''' is empty and adds no setup beyond the implicit call to the inherited constructor.
    ''' </summary>
    Protected Sub New()
    End Sub

    ''' <summary>
    '''     Fetches the <see cref="ZENLELIX.Core.UI.ViewBase"/> of a specific enum <see cref="windowEnum"/>.
    ''' </summary>
    ''' <param name="windowEnum"><see cref="ViewEnum"/> name from .Xaml file.</param>
    ''' <returns></returns>
    Public Overrides Function GetView(windowEnum As ZENLELIX.Core.UI.ClassEnum) As ZENLELIX.Core.UI.ViewBase
        ' Starts as Nothing and is assigned only by the base lookup or by a matching branch, so
        ' after the chain it is still Nothing exactly when nothing produced a view.
        Dim returnView As ZENLELIX.Core.UI.ViewBase = Nothing
        ' Records that the inherited base has already been asked for this value, so the fallback
        ' after the chain does not ask it a second time.
        Dim checkBaseClass As Boolean = False

        ' Worked case: a value of -2 is sent to the inherited base here, while a value of 7 skips
        ' this block and goes straight to the chain below.
        If windowEnum.Value < 0 Then
            checkBaseClass = True 'Common Classes (ZENLELIX.Core.UI.ViewModelBase) now have only negative enum values.
            returnView = MyBase.GetView(windowEnum)
            ' A view from the base is returned at once and the whole chain is skipped, so a local
            ' branch for a negative value would only run when the base returns Nothing for it.
            If returnView IsNot Nothing Then
                Return returnView
            End If
        End If

        ' Each branch compares with Equals and builds a new view on every call, with no caching,
        ' so two requests for the same enum give two separate instances. The first matching branch
        ' wins, and unmatched values drop through to the fallback after End If.
        If windowEnum.Equals(ViewEnum.SolidProperties) Then
            ' This is the only branch written with parentheses after the type name; in Visual
            ' Basic this is the same as the parenthesis-free New in the other branches.
            returnView = New SolidPropertiesView()

            ' Solid properties
        ElseIf windowEnum.Equals(ViewEnum.SolidPropertyData) Then
            returnView = New SolidPropertyDataView

        ElseIf windowEnum.Equals(ViewEnum.SolidPropertiesTabular) Then
            returnView = New SolidPropertiesTabularView

            ' Assign Joints
        ElseIf windowEnum.Equals(ViewEnum.AssignJointRestraints) Then
            ' Joint assignment windows: each enum member here maps to one view type with the
            ' matching name.
            returnView = New AssignJointRestraintsView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointConstraints) Then
            returnView = New AssignJointConstraintsView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointSprings) Then
            returnView = New AssignJointSpringsView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointSpringsCoupled) Then
            returnView = New AssignJointSpringsCoupledView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointMasses) Then
            returnView = New AssignJointMassesView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointLocalAxes) Then
            returnView = New AssignJointLocalAxesView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointPanelZones) Then
            returnView = New AssignJointPanelZonesView

        ElseIf windowEnum.Equals(ViewEnum.AssignJointMergeNumbers) Then
            returnView = New AssignJointMergeNumbersView

            ' Assign Frames
        ElseIf windowEnum.Equals(ViewEnum.AssignFrameSections) Then
            ' Frame assignment windows. Adding a new window only needs a new ElseIf with its enum
            ' member and view type, placed anywhere before End If. Nothing else in this method has
            ' to change.
            returnView = New AssignFrameSectionsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFramePropertyModifiers) Then
            returnView = New AssignFramePropertyModifiersView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameMaterialOverwrites) Then
            returnView = New AssignFrameMaterialOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameReleasesPartialFixity) Then
            returnView = New AssignFrameReleasesPartialFixityView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameLocalAxes) Then
            returnView = New AssignFrameLocalAxesView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameReverseConnectivity) Then
            returnView = New AssignFrameReverseConnectivityView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameEndLengthOffsets) Then
            returnView = New AssignFrameEndLengthOffsetsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameInsertionPoint) Then
            returnView = New AssignFrameInsertionPointView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameEndSkews) Then
            returnView = New AssignFrameEndSkewsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameOutputStations) Then
            returnView = New AssignFrameOutputStationsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFramePDeltaForce) Then
            returnView = New AssignFramePDeltaForceView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameTensionCompressionLimits) Then
            returnView = New AssignFrameTensionCompressionLimitsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameRatingResistances) Then
            returnView = New AssignFrameRatingResistancesView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameHinges) Then
            returnView = New AssignFrameHingesView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameHingeOverwrites) Then
            returnView = New AssignFrameHingeOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameSprings) Then
            returnView = New AssignFrameSpringsView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameMass) Then
            returnView = New AssignFrameMassView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameMaterialTemperatures) Then
            ' The enum member is plural (MaterialTemperatures) but the view type is singular
            ' (MaterialTemperatureView). Cables, tendons, areas and solids follow the same
            ' pattern, so search by the view type name when tracing these.
            returnView = New AssignFrameMaterialTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameAutomaticFrameMesh) Then
            returnView = New AssignFrameAutomaticFrameMeshView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameRebarRatioForCreep) Then
            returnView = New AssignFrameRebarRatioForCreepView

        ElseIf windowEnum.Equals(ViewEnum.AssignFrameLoadTransferOptions) Then
            returnView = New AssignFrameLoadTransferOptionsView

            ' Assign Cables
        ElseIf windowEnum.Equals(ViewEnum.AssignCableProperties) Then
            ' Cable assignment windows, each mapped to a view type of its own.
            returnView = New AssignCablePropertiesView

        ElseIf windowEnum.Equals(ViewEnum.AssignCablePropertyModifiers) Then
            returnView = New AssignCablePropertyModifiersView

        ElseIf windowEnum.Equals(ViewEnum.AssignCableMaterialOverwrites) Then
            returnView = New AssignCableMaterialOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignCableReverseConnectivity) Then
            returnView = New AssignCableReverseConnectivityView

        ElseIf windowEnum.Equals(ViewEnum.AssignCableOutputStations) Then
            returnView = New AssignCableOutputStationsView

        ElseIf windowEnum.Equals(ViewEnum.AssignCableMass) Then
            returnView = New AssignCableMassView

        ElseIf windowEnum.Equals(ViewEnum.AssignCableMaterialTemperatures) Then
            returnView = New AssignCableMaterialTemperatureView

            ' Assign Tendons
        ElseIf windowEnum.Equals(ViewEnum.AssignTendonProperties) Then
            ' Tendon assignment windows, each mapped to a view type of its own.
            returnView = New AssignTendonPropertiesView

        ElseIf windowEnum.Equals(ViewEnum.AssignTendonLocalAxes) Then
            returnView = New AssignTendonLocalAxesView

        ElseIf windowEnum.Equals(ViewEnum.AssignTendonTensionCompressionLimits) Then
            returnView = New AssignTendonTensionCompressionLimitsView

        ElseIf windowEnum.Equals(ViewEnum.AssignTendonMaterialTemperatures) Then
            returnView = New AssignTendonMaterialTemperatureView

            ' Assign Areas
        ElseIf windowEnum.Equals(ViewEnum.AssignAreaSections) Then
            ' Area assignment windows. Most view types follow the enum member name, but
            ' AssignAreaAutoMesh opens AssignAreaAutomaticAreaMeshView.
            returnView = New AssignAreaSectionsView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaStiffnessModifiers) Then
            returnView = New AssignAreaStiffnessModifiersView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaMaterialOverwrites) Then
            returnView = New AssignAreaMaterialOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaThicknessOverwrites) Then
            returnView = New AssignAreaThicknessOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaLocalAxes) Then
            returnView = New AssignAreaLocalAxesView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaReverseLocal3) Then
            returnView = New AssignAreaReverseLocal3View

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaSprings) Then
            returnView = New AssignAreaSpringsView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaMass) Then
            returnView = New AssignAreaMassView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaMaterialTemperatures) Then
            returnView = New AssignAreaMaterialTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaAutoMesh) Then
            returnView = New AssignAreaAutomaticAreaMeshView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaEdgeConstraints) Then
            returnView = New AssignAreaEdgeContraintsView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaEdgeReleases) Then
            returnView = New AssignAreaEdgeReleasesView

            ' Mesh geometry to set thickness per point
        ElseIf windowEnum.Equals(ViewEnum.AssignAreaThicknessOverwritesByPointsTabular) Then
            ' Tabular editors for per-point thickness overwrites on area objects; the view type
            ' name matches the enum member.
            returnView = New AssignAreaThicknessOverwritesByPointsTabularView

            ' Mesh geometry to set joint offsets per point
        ElseIf windowEnum.Equals(ViewEnum.AssignAreaJointOffsetOverwritesByPointsTabular) Then
            returnView = New AssignAreaJointOffsetOverwritesByPointsTabularView

        ElseIf windowEnum.Equals(ViewEnum.AssignAreaRebarRatioForCreep) Then
            returnView = New AssignAreaRebarRatioForCreepView

            ' Assign Solids
        ElseIf windowEnum.Equals(ViewEnum.AssignSolidProperties) Then
            ' Solid assignment windows, each mapped to a view type of its own.
            returnView = New AssignSolidPropertiesView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidLocalAxes) Then
            returnView = New AssignSolidLocalAxesView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidSprings) Then
            returnView = New AssignSolidSpringsView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidMaterialTemperatures) Then
            returnView = New AssignSolidMaterialTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidSwitchFaces) Then
            returnView = New AssignSolidSwitchFacesView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidAutoMesh) Then
            returnView = New AssignSolidAutoMeshView

        ElseIf windowEnum.Equals(ViewEnum.AssignSolidEdgeConstraints) Then
            returnView = New AssignSolidEdgeContraintsView

            ' Assign Links
        ElseIf windowEnum.Equals(ViewEnum.AssignLinkProperties) Then
            ' Link assignment windows, including a separate view for the FD link properties.
            returnView = New AssignLinkPropertiesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLinkFDProperties) Then
            returnView = New AssignLinkFDPropertiesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLinkPropertyModifiers) Then
            returnView = New AssignLinkPropertyModifiersView

        ElseIf windowEnum.Equals(ViewEnum.AssignLinkLocalAxes) Then
            returnView = New AssignLinkLocalAxesView

            ' Assign Loads  - Joints
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsJointForces) Then
            ' Load assignment windows are grouped by object type: joints, frames, cables, tendons,
            ' areas, solids and links. Each load kind has its own view type.
            returnView = New AssignLoadsJointForcesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsJointGroundDisplacements) Then
            returnView = New AssignLoadsJointGroundDisplacementsView

            ' Assign Loads - Frames
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameGravity) Then
            returnView = New AssignLoadsFrameGravityView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFramePoint) Then
            returnView = New AssignLoadsFramePointView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameDistributed) Then
            returnView = New AssignLoadsFrameDistributedView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameTemperature) Then
            returnView = New AssignLoadsFrameTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameStrain) Then
            returnView = New AssignLoadsFrameStrainView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameDeformation) Then
            returnView = New AssignLoadsFrameDeformationView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameTargetForce) Then
            returnView = New AssignLoadsFrameTargetForceView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameWaveOverwrites) Then
            returnView = New AssignLoadsFrameWaveOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameWindOverwrites) Then
            returnView = New AssignLoadsFrameWindOverwritesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsFrameFireproofing) Then
            returnView = New AssignLoadsFrameFireproofingView

            ' Assign Loads - Cables
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableGravity) Then
            returnView = New AssignLoadsCableGravityView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableDistributed) Then
            returnView = New AssignLoadsCableDistributedView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableTemperature) Then
            returnView = New AssignLoadsCableTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableStrain) Then
            returnView = New AssignLoadsCableStrainView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableDeformation) Then
            returnView = New AssignLoadsCableDeformationView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsCableTargetForce) Then
            returnView = New AssignLoadsCableTargetForceView

            ' Assign Loads - Tendons
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonGravity) Then
            returnView = New AssignLoadsTendonGravityView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonStress) Then
            returnView = New AssignLoadsTendonStressView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonTemperature) Then
            returnView = New AssignLoadsTendonTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonStrain) Then
            returnView = New AssignLoadsTendonStrainView
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonTargetForce) Then
            returnView = New AssignLoadsTendonTargetForceView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsTendonDeformation) Then
            returnView = New AssignLoadsTendonDeformationView

            ' Assign Loads - Areas
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaGravity) Then
            returnView = New AssignLoadsAreaGravityView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaUniform) Then
            returnView = New AssignLoadsAreaUniformView

            ' Assign Uniform Load to Frames
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaUniformToFrames) Then
            ' Uniform-to-frames has its own view type, separate from the plain uniform area load
            ' above.
            returnView = New AssignLoadsAreaUniformToFramesView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaSurfacePressure) Then
            returnView = New AssignLoadsAreaSurfacePressureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaPorePressure) Then
            returnView = New AssignLoadsAreaPorePressureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaTemperature) Then
            returnView = New AssignLoadsAreaTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaStrain) Then
            returnView = New AssignLoadsAreaStrainView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaRotate) Then
            returnView = New AssignLoadsAreaRotateView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsAreaWindCoefficients) Then
            returnView = New AssignLoadsAreaWindCoefficientsView

            ' Assign Loads - Solids
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsSolidGravity) Then
            returnView = New AssignLoadsSolidGravityView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsSolidSurfacePressure) Then
            returnView = New AssignLoadsSolidSurfacePressureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsSolidPorePressure) Then
            returnView = New AssignLoadsSolidPorePressureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsSolidTemperature) Then
            returnView = New AssignLoadsSolidTemperatureView

        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsSolidStrain) Then
            returnView = New AssignLoadsSolidStrainView

            ' Assign Loads - Links
        ElseIf windowEnum.Equals(ViewEnum.AssignLoadsLinkGravity) Then
            returnView = New AssignLoadsLinkGravityView

            ' Assign Joint Pattern
        ElseIf windowEnum.Equals(ViewEnum.AssignJointPattern) Then
            returnView = New AssignJointPatternView

            ' Assign Group
        ElseIf windowEnum.Equals(ViewEnum.AssignGroup) Then
            returnView = New AssignGroupView

        ElseIf windowEnum.Equals(ViewEnum.AssignAdvancedLocalAxes) Then
            returnView = New AssignAdvancedLocalAxesView

            ' Select Material defined under Define - Property - Material
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyMaterial) Then
            ' Ten selection enums here construct SelectPropertyView with no argument: material,
            ' frame, cable, tendon, area, solid, link, FD link, joint constraint and group. The
            ' returned view alone therefore holds no record of which of these enums was requested.
            returnView = New SelectPropertyView

            ' Select Objects with specific Frame property (Define > Section Properties)
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyFrame) Then
            returnView = New SelectPropertyView

            ' Select Objects with specific Cable/Tendon property (Define > Section Properties)
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyCable) Then
            returnView = New SelectPropertyView
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyTendon) Then
            returnView = New SelectPropertyView

            ' Select Objects with specific Area property. From combo box or property name in shaded font - No Mesh
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyArea) Then
            returnView = New SelectPropertyView

            ' Select Objects with specific Solid property (Property names with shaded font)
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertySolid) Then
            returnView = New SelectPropertyView

            ' Select Objects with specific Link property
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyLink) Then
            returnView = New SelectPropertyView

            ' Select Objects with specific Link nonlinear property (FNA / MPV / PPHV)
        ElseIf windowEnum.Equals(ViewEnum.SelectPropertyFDLink) Then
            returnView = New SelectPropertyView

            ' Select Joints or Nodes with specified Support Type
        ElseIf windowEnum.Equals(ViewEnum.SelectAssignmentJointSupport) Then
            ' Unlike the neighbouring selection branches, joint supports get their own view type
            ' rather than SelectPropertyView.
            returnView = New SelectAssignmentJointSupportView

            ' Select Objects with specified Joint Constraint
        ElseIf windowEnum.Equals(ViewEnum.SelectAssignmentJointConstraint) Then
            returnView = New SelectPropertyView

            ' Select Lines parallel to coordinate axis.
        ElseIf windowEnum.Equals(ViewEnum.SelectLineParallelToCoordinateAxes) Then
            ' Lines parallel to the coordinate axes have their own selection view; labels and
            ' coordinate range follow with their own views as well.
            returnView = New SelectLinesParallelToView

            ' Select Objects with specific Assignment
        ElseIf windowEnum.Equals(ViewEnum.SelectAssignmentGroup) Then
            returnView = New SelectPropertyView

        ElseIf windowEnum.Equals(ViewEnum.SelectLabels) Then
            returnView = New SelectLabelsView
        ElseIf windowEnum.Equals(ViewEnum.SelectCoordinateRange) Then
            returnView = New SelectCoordinateRangeView

            ' DISPLAY MENU - GENERAL - JOINTS
        ElseIf windowEnum.Equals(ViewEnum.DisplayDeformedShape) Then
            ' Display windows for joint results: deformed shape, reactions and soil pressure.
            returnView = New DisplayDeformedShapeView

        ElseIf windowEnum.Equals(ViewEnum.DisplayJointReactions) Then
            returnView = New DisplayJointReactionsView

        ElseIf windowEnum.Equals(ViewEnum.DisplaySoilPressure) Then
            returnView = New DisplaySoilPressureView

            ' DISPLAY MENU - GENERAL - ELEMENT FORCES / STRESSES
        ElseIf windowEnum.Equals(ViewEnum.DisplayFrameForcesStresses) Then
            ' Display windows for element forces and stresses, with one view type per element
            ' kind.
            returnView = New DisplayFrameForcesStressesView

        ElseIf windowEnum.Equals(ViewEnum.DisplayShellStresses) Then
            returnView = New DisplayShellStressesView

        ElseIf windowEnum.Equals(ViewEnum.DisplayPlaneStresses) Then
            returnView = New DisplayPlaneStressesView

        ElseIf windowEnum.Equals(ViewEnum.DisplayAsolidStresses) Then
            returnView = New DisplayAsolidStressesView

        ElseIf windowEnum.Equals(ViewEnum.DisplaySolidStresses) Then
            returnView = New DisplaySolidStressesView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLinkForces) Then
            returnView = New DisplayLinkForcesView

            ' Display menu - design
        ElseIf windowEnum.Equals(ViewEnum.DisplayVirtualWork) Then
            ' Display windows for design output.
            returnView = New DisplayVirtualWorkView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMemberRating) Then
            returnView = New DisplayMemberRatingView

        ElseIf windowEnum.Equals(ViewEnum.DisplayConcreteShellDesignResults) Then
            returnView = New DisplayConcreteShellDesignResultsView

            ' DISPLAY MENU - PRINT DATA AND TABLES - ASSIGNS
        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsJointObjects) Then
            ' Assignment tables come in two parallel sets of seven, one for objects here and one
            ' for elements below. Both cover joint, frame, cable, tendon, area, solid and link.
            returnView = New DisplayMiscAssignsJointObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsFrameObjects) Then
            returnView = New DisplayMiscAssignsFrameObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsCableObjects) Then
            returnView = New DisplayMiscAssignsCableObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsTendonObjects) Then
            returnView = New DisplayMiscAssignsTendonObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsAreaObjects) Then
            returnView = New DisplayMiscAssignsAreaObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsSolidObjects) Then
            returnView = New DisplayMiscAssignsSolidObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsLinkObjects) Then
            returnView = New DisplayMiscAssignsLinkObjectsView

            ' DISPLAY MENU - PRINT DATA AND TABLES - ASSIGNS
        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsJointElements) Then
            returnView = New DisplayMiscAssignsJointElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsFrameElements) Then
            returnView = New DisplayMiscAssignsFrameElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsCableElements) Then
            returnView = New DisplayMiscAssignsCableElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsTendonElements) Then
            returnView = New DisplayMiscAssignsTendonElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsAreaElements) Then
            returnView = New DisplayMiscAssignsAreaElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsSolidElements) Then
            returnView = New DisplayMiscAssignsSolidElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayMiscAssignsLinkElements) Then
            returnView = New DisplayMiscAssignsLinkElementsView

            ' DISPLAY MENU - PRINT DATA AND TABLES - LOAD ASSIGNS
        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadPatternObjectAssigns) Then
            ' Load assignment tables: a single load-pattern view, followed by object and element
            ' sets of seven views each, in the same joint-to-link order as above.
            returnView = New DisplayLoadPatternObjectAssignsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsJointObjects) Then
            returnView = New DisplayLoadAssignsJointObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsFrameObjects) Then
            returnView = New DisplayLoadAssignsFrameObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsCableObjects) Then
            returnView = New DisplayLoadAssignsCableObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsTendonObjects) Then
            returnView = New DisplayLoadAssignsTendonObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsAreaObjects) Then
            returnView = New DisplayLoadAssignsAreaObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsSolidObjects) Then
            returnView = New DisplayLoadAssignsSolidObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsLinkObjects) Then
            returnView = New DisplayLoadAssignsLinkObjectsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsJointElements) Then
            returnView = New DisplayLoadAssignsJointElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsFrameElements) Then
            returnView = New DisplayLoadAssignsFrameElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsCableElements) Then
            returnView = New DisplayLoadAssignsCableElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsTendonElements) Then
            returnView = New DisplayLoadAssignsTendonElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsAreaElements) Then
            returnView = New DisplayLoadAssignsAreaElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsSolidElements) Then
            returnView = New DisplayLoadAssignsSolidElementsView

        ElseIf windowEnum.Equals(ViewEnum.DisplayLoadAssignsLinkElements) Then
            returnView = New DisplayLoadAssignsLinkElementsView

        ElseIf windowEnum.Equals(ViewEnum.EditMove) Then
            ' Edit menu windows for moving, points, frames, areas, solids and merging duplicates.
            returnView = New EditMoveView

            ' Edit Point
        ElseIf windowEnum.Equals(ViewEnum.EditPointAddGridLine) Then
            returnView = New EditPointAddGridLineView
        ElseIf windowEnum.Equals(ViewEnum.EditPointMerge) Then
            returnView = New EditPointMergeView
        ElseIf windowEnum.Equals(ViewEnum.EditPointAlign) Then
            returnView = New EditPointAlignView

            ' Edit Frame
        ElseIf windowEnum.Equals(ViewEnum.EditFrameDivide) Then
            returnView = New EditFrameDivideView
        ElseIf windowEnum.Equals(ViewEnum.EditFrameTrimExtend) Then
            returnView = New EditFrameTrimExtendView

            ' Edit Area
        ElseIf windowEnum.Equals(ViewEnum.EditAreaDivide) Then
            returnView = New EditAreaDivideView
        ElseIf windowEnum.Equals(ViewEnum.EditAreaExpandShrink) Then
            returnView = New EditAreaExpandShrinkView

            ' Edit Solid and Connector
        ElseIf windowEnum.Equals(ViewEnum.EditSolidDivide) Then
            returnView = New EditSolidDivideView

            ' Merge Dublicates
        ElseIf windowEnum.Equals(ViewEnum.EditMergeDuplicates) Then
            returnView = New EditMergeDuplicatesView

            ' Display Options
        ElseIf windowEnum.Equals(ViewEnum.DisplayOptions) Then
            ' View settings windows: display options, XYZ limits, and the default 3D and 2D views.
            returnView = New DisplayOptionsView

            ' One Click Colse Box for XYZ limits
        ElseIf windowEnum.Equals(ViewEnum.SetLimits) Then
            returnView = New SetLimitsView

            ' Set Default 3D View
        ElseIf windowEnum.Equals(ViewEnum.Set3DView) Then
            returnView = New Set3DViewView

            ' Set Default 2D View
        ElseIf windowEnum.Equals(ViewEnum.Set2DView) Then
            returnView = New Set2DViewView

            ' Lines
        ElseIf windowEnum.Equals(ViewEnum.LayoutLines) Then
            ' Layout line windows. Several view names do not follow the enum name:
            ' LayoutLineModifyStations opens LayoutLineShiftView, and the horizontal and vertical
            ' branches open views such as HorizontalLayoutLineQuickStartView and
            ' VerticalLayoutDataView.
            returnView = New LayoutLinesView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineFromGenRefLine) Then
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineData) Then
            returnView = New LayoutLineDataView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineModifyStations) Then
            returnView = New LayoutLineShiftView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineHorizontalData) Then
            returnView = New LayoutLineHorizontalLayoutDataView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineHorizontalQuickStart) Then
            returnView = New HorizontalLayoutLineQuickStartView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineVerticalData) Then
            returnView = New VerticalLayoutDataView
        ElseIf windowEnum.Equals(ViewEnum.LayoutLineVerticalQuickStart) Then
            returnView = New VerticalLayoutQuickStartView
        ElseIf windowEnum.Equals(ViewEnum.LayoutPreferences) Then
            returnView = New LayoutPreferencesView

            ' Tendon Layout Data
        ElseIf windowEnum.Equals(ViewEnum.TendonLayoutData) Then
            ' Tendon layout windows, with separate views for the SuperT and precast box variants.
            returnView = New TendonLayoutDataView
        ElseIf windowEnum.Equals(ViewEnum.TendonLayoutDataSuperT) Then
            returnView = New TendonLayoutDataSuperTView
        ElseIf windowEnum.Equals(ViewEnum.TendonLayoutDataPrecastBox) Then
            returnView = New TendonLayoutDataPrecastBoxView
        ElseIf windowEnum.Equals(ViewEnum.TendonPickData) Then
            returnView = New TendonPickDataView
        ElseIf windowEnum.Equals(ViewEnum.FrameSectionTendonLoads) Then
            ' FrameSectionTendonLoads and FrameSectionTendonLoad differ only by the final s, yet
            ' they open different views, so take care to pick the intended member.
            returnView = New FrameSectionTendonLoadsView
        ElseIf windowEnum.Equals(ViewEnum.FrameSectionTendonLoad) Then
            returnView = New FrameSectionTendonLoadView
        End If

        ' Fallback for non-negative values the chain did not match: the inherited base gets a
        ' single chance. Negative values never reach this call because checkBaseClass is True for
        ' them. An unmatched -2 therefore calls the base only once, while an unmatched 7 calls it
        ' only here.
        If returnView Is Nothing AndAlso Not checkBaseClass Then
            returnView = MyBase.GetView(windowEnum)
        End If

        ' Callers can receive Nothing when neither the chain nor the base lookup produced a view.
        Return returnView
    End Function

    ''' <summary>
    '''     ToolTip when this item is disabled because Model is Locked.<br></br>
    '''     <br></br>
    '''     <b>"This item is disabled because the model is locked"</b>.
    ''' </summary>
    ''' <returns><see cref="String"/> Tool tip because Model Is Locked.</returns>
    Public ReadOnly Property ItemIsDisableBecauseModelIsLockedText As String
        Get
            ' ModelIsLocked comes from the inherited base. The text is translated afresh on each
            ' read while the model is locked.
            If ModelIsLocked Then
                ' Uses the fixed key NameOf(ViewModelBase) rather than TranslationKey, so derived
                ' classes that override the key still share this one translation entry.
                Return GetTranslation("This item is disabled because the model is locked", NameOf(ViewModelBase))
            Else
                ' Returning Nothing rather than translated text means a binding to this property
                ' gets no text while the model is unlocked.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    '''     Finds the Translation of the String.
    ''' </summary>
    ''' <param name="textToTranslate">The text to translate. ( <see cref="String"/> )</param>
    ''' <returns>The translated text <see cref="String"/>.</returns>
    Protected Friend Function GetTranslation(textToTranslate As String) As String
        ' Resolves through the overridable TranslationKey, so this call looks text up under a
        ' derived class's own key when that class overrides the property, and under
        ' "ViewModelBase" otherwise.
        Return GetTranslation(textToTranslate, TranslationKey)
    End Function

    ''' <summary>
    '''     Finds the Translation of the String.
    ''' </summary>
    ''' <param name="textToTranslate">To text to translate <see cref="String"/>.</param>
    ''' <param name="translationKey">The translation key <see cref="String"/>.</param>
    ''' <returns>The translated Text <see cref="String"/>.</returns>
    Protected Friend Function GetTranslation(textToTranslate As String, translationKey As String) As String
        ' All translation in this class ends here. The callback delegate on CallBackDefinitions
        ' must be assigned before any view model reads text, because Invoke on a Nothing delegate
        ' raises NullReferenceException. What is returned for text that has no translation depends
        ' on that callback.
        Return CallBackDefinitions.GetTranslation.Invoke(textToTranslate, translationKey)
    End Function

    ''' <summary>
    '''     Returns the translation key for this viewmodel, either the test file name, or "ViewModelBase" if not overriden.
    ''' </summary>
    ''' <value>
    ''' The translation key <see cref="String"/>.
    ''' </value>
    Public Overridable ReadOnly Property TranslationKey As String
        Get
            ' NameOf is resolved at compile time to the literal "ViewModelBase" and does not
            ' follow inheritance, so every subclass that does not override this property shares
            ' that key.
            Return NameOf(ViewModelBase)
        End Get
    End Property

#Region " Common Strings "


    ''' <summary>
    '''     Common String: "Common Bridge Text".
    ''' </summary>
    ''' <returns><see cref="String"/> Common Bridge Text.</returns>
    Public ReadOnly Property CommonBridgeText As String
        Get
            ' Each common-string getter calls the translation callback anew on every read, with no
            ' caching. Each one always uses the ViewModelBase key, whatever TranslationKey a
            ' subclass returns.
            Return GetTranslation("Common Bridge Text", NameOf(ViewModelBase))
        End Get
    End Property


    ''' <summary>
    '''     Common String: "Reset Form to Default Values".
    ''' </summary>
    ''' <returns><see cref="String"/> Reset Form to Default Values.</returns>
    Public ReadOnly Property txtResetFormtoDefaultValues As String
        Get
            ' The English wording passed here is itself the lookup text given to the callback.
            ' Changing the wording changes what is looked up, not just what is shown.
            Return GetTranslation("Reset Form to Default Values", NameOf(ViewModelBase))
        End Get
    End Property

    ''' <summary>
    '''     Common String: "OK".
    ''' </summary>
    ''' <returns><see cref="String"/> OK.</returns>
    Public ReadOnly Property txtOK As String
        Get
            ' OK, Cancel, Close and Apply are shared button captions; because they bypass
            ' TranslationKey, one translation entry serves every window that binds them.
            Return GetTranslation("OK", NameOf(ViewModelBase))
        End Get
    End Property

    ''' <summary>
    '''     Common String: "Cancel".
    ''' </summary>
    ''' <returns><see cref="String"/> Cancel.</returns>
    Public ReadOnly Property txtCancel As String
        Get
            ' Looked up as its own text, separate from Close, so the two captions can be
            ' translated independently.
            Return GetTranslation("Cancel", NameOf(ViewModelBase))
        End Get
    End Property

    ''' <summary>
    '''     Common String: "Close".
    ''' </summary>
    ''' <returns><see cref="String"/> Close.</returns>
    Public ReadOnly Property txtClose As String
        Get
            ' Same fixed-key lookup as the other captions; the callback receives "Close" and
            ' "ViewModelBase".
            Return GetTranslation("Close", NameOf(ViewModelBase))
        End Get
    End Property

    ''' <summary>
    '''     Common String: "Apply".
    ''' </summary>
    ''' <returns><see cref="String"/> Apply.</returns>
    Public ReadOnly Property txtApply As String
        Get
            ' Same fixed-key lookup as the other captions; the callback receives "Apply" and
            ' "ViewModelBase".
            Return GetTranslation("Apply", NameOf(ViewModelBase))
        End Get
    End Property
    ''' <summary>
    '''     Common String: "None".
    ''' </summary>
    ''' <returns><see cref="String"/> None.</returns>
    Public ReadOnly Property txtNone As String
        Get
            ' Translated like the other captions. This is the caption text, not a marker for an
            ' absent value.
            Return GetTranslation("None", NameOf(ViewModelBase))
        End Get
    End Property
    ''' <summary>
    '''     Common String: "Options".
    ''' </summary>
    ''' <returns><see cref="String"/> Options.</returns>
    Public ReadOnly Property txtOptions As String
        Get
            ' Same fixed-key lookup as the other captions; the callback receives "Options" and
            ' "ViewModelBase".
            Return GetTranslation("Options", NameOf(ViewModelBase))
        End Get
    End Property

    ''' <summary>
    ''' Common String: "Select".
    ''' </summary>
    ''' <returns><see cref="String"/> Select.</returns>
    Public ReadOnly Property txtSelect As String
        Get
            ' Select and Deselect are separate lookup texts, so each needs its own translation
            ' entry under the ViewModelBase key.
            Return GetTranslation("Select", NameOf(ViewModelBase))
        End Get
    End Property
    ''' <summary>
    '''     Common String: "Deselect".
    ''' </summary>
    ''' <returns><see cref="String"/> Deselect.</returns>
    Public ReadOnly Property txtDeselect As String
        Get
            ' Last of the shared captions. A new common string should follow the same pattern: a
            ' read-only property that passes its English text and NameOf(ViewModelBase) to
            ' GetTranslation.
            Return GetTranslation("Deselect", NameOf(ViewModelBase))
        End Get
    End Property

#End Region
End Class
End Namespace
